' Stand-in for the Excel Worksheet and Range: a sheet keeps its cell values in memory; a Range
' is a block of cells on it (rows R1..R2, columns C1..C2) that reads and writes those values.
' Formatting (fonts, borders, fills, alignment, widths, merging) is accepted and kept on the
' Range object as plain properties; it is not part of the saved text.
Imports System.Collections
Imports System.Globalization

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The worksheet members; Worksheet is the class the program gets.</summary>
    Public Class _Worksheet
        Friend Const MaxRow As Integer = 1048576
        Friend Const MaxCol As Integer = 16384

        Private ReadOnly book As Workbook
        Friend ReadOnly Data As New Dictionary(Of Long, Object)
        Friend UsedRows As Integer
        Friend UsedCols As Integer
        Private ReadOnly shapes_v As New Shapes
        Private ReadOnly charts_v As ChartObjects

        Friend Sub New(ByVal wb As Workbook, ByVal sheetName As String)
            book = wb
            Name = sheetName
            charts_v = New ChartObjects(CType(Me, Worksheet))
            shapes_v.Sheet = Me
        End Sub

        Public Property Name As String
        Public Property Visible As Object = True
        Public ReadOnly Property PageSetup As New PageSetup(Me)

        Public ReadOnly Property Application As Application
            Get
                Return book.Application
            End Get
        End Property

        Public ReadOnly Property Parent As Workbook
            Get
                Return book
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return book.Sheets.List.IndexOf(CType(Me, Worksheet)) + 1
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                ' Cells, Rows and Columns all span the whole sheet and differ only in how Count,
                ' Item and For Each treat the block.
                Return New Range(CType(Me, Worksheet), 1, 1, MaxRow, MaxCol, Excel.Range.Kind.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(CType(Me, Worksheet), 1, 1, MaxRow, MaxCol, Excel.Range.Kind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(CType(Me, Worksheet), 1, 1, MaxRow, MaxCol, Excel.Range.Kind.Columns)
            End Get
        End Property

        ''' <summary>From A1 to the last cell ever written.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                ' The used range always starts at A1 here, unlike Excel, where UsedRange starts at
                ' the first used row and column. UsedRows and UsedCols only ever grow, so clearing
                ' cells never shrinks it.
                Return New Range(CType(Me, Worksheet), 1, 1, Math.Max(1, UsedRows), Math.Max(1, UsedCols), Excel.Range.Kind.Cells)
            End Get
        End Property

        ''' <summary>Cell1 is an address ("A1", "A1:C3", "A:A", "2:2") or a Range; Cell2 extends it.</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim r As Range = ToRange(Cell1)
                If Cell2 IsNot Nothing AndAlso Not TypeOf Cell2 Is System.Reflection.Missing Then r = r.Bound(ToRange(Cell2))
                Return r
            End Get
        End Property

        Private Function ToRange(ByVal cell As Object) As Range
            If TypeOf cell Is Range Then Return DirectCast(cell, Range)
            Return Address.Parse(CType(Me, Worksheet), CStr(cell))
        End Function

        Public ReadOnly Property Shapes As Shapes
            Get
                Return shapes_v
            End Get
        End Property

        ''' <summary>The sheet's charts, or one of them by position.</summary>
        Public Function ChartObjects(Optional ByVal Index As Object = Nothing) As Object
            If Index Is Nothing OrElse TypeOf Index Is System.Reflection.Missing Then Return charts_v
            Return charts_v(Index)
        End Function

        Public Sub Activate()
            book.Sheets.Active = CType(Me, Worksheet)
            book.Activate()
        End Sub

        Public Sub [Select](Optional ByVal Replace As Object = Nothing)
            Activate()
        End Sub

        Public Sub Delete()
            book.Sheets.Remove(CType(Me, Worksheet))
        End Sub

        ''' <summary>Pastes the clipboard text into Destination (else the selection), tab/line separated.</summary>
        Public Sub Paste(Optional ByVal Destination As Object = Nothing, Optional ByVal Link As Object = Nothing)
            Dim target As Range = TryCast(Destination, Range)
            If target Is Nothing Then target = TryCast(Application.Selection, Range)
            If target Is Nothing Then Return
            Dim text As String = Nothing
            Try
                If System.Windows.Forms.Clipboard.ContainsText() Then text = System.Windows.Forms.Clipboard.GetText()
            Catch
            End Try
            If text Is Nothing Then Return
            Dim lines() As String = text.TrimEnd(ControlChars.Cr, ControlChars.Lf).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            For i As Integer = 0 To lines.Length - 1
                Dim parts() As String = lines(i).Split(ControlChars.Tab)
                For j As Integer = 0 To parts.Length - 1
                    SetCell(target.R1 + i, target.C1 + j, parts(j))
                Next
            Next
        End Sub

        ''' <summary>Writes the sheet as a PDF with one line of tab-free text per row.</summary>
        Public Sub ExportAsFixedFormat(ByVal Type As XlFixedFormatType, Optional ByVal Filename As Object = Nothing,
                                       Optional ByVal Quality As Object = Nothing, Optional ByVal IncludeDocProperties As Object = Nothing,
                                       Optional ByVal IgnorePrintAreas As Object = Nothing, Optional ByVal From As Object = Nothing,
                                       Optional ByVal [To] As Object = Nothing, Optional ByVal OpenAfterPublish As Object = Nothing,
                                       Optional ByVal FixedFormatExtClassPtr As Object = Nothing)
            ' Only the file name is used: Type, Quality, From, To, OpenAfterPublish and the other
            ' options are ignored, so the file is always PDF-style text and is never opened
            ' afterwards.
            Dim target As String = CStr(Filename)
            If Not System.IO.Path.HasExtension(target) Then target &= ".pdf"
            System.IO.File.WriteAllBytes(target, WorkbookFile.Pdf(WorkbookFile.RowsOf(CType(Me, Worksheet)).Select(Function(r) String.Join("   ", r)).ToList()))
        End Sub

        Friend Shared Function Key(ByVal row As Integer, ByVal col As Integer) As Long
            Return (CLng(row) << 16) Or col
        End Function

        Friend Function GetCell(ByVal row As Integer, ByVal col As Integer) As Object
            Dim v As Object = Nothing
            Data.TryGetValue(Key(row, col), v)
            Return v
        End Function

        Friend Function HasCell(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return Data.ContainsKey(Key(row, col))
        End Function

        Friend Sub SetCell(ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
            If value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value).Length = 0) Then
                Data.Remove(Key(row, col))
                Return
            End If
            Data(Key(row, col)) = value
            If row > UsedRows Then UsedRows = row
            If col > UsedCols Then UsedCols = col
        End Sub
    End Class

    Public Class Worksheet
        Inherits _Worksheet
        Friend Sub New(ByVal wb As Workbook, ByVal sheetName As String)
            MyBase.New(wb, sheetName)
        End Sub
    End Class

    Public Class Range
        Implements IEnumerable

        Friend Enum Kind
            Cells
            Rows
            Columns
        End Enum

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        Private ReadOnly kind_v As Kind

        Friend Sub New(ByVal ws As Worksheet, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer, Optional ByVal k As Kind = Kind.Cells)
            Sheet = ws
            ' Coordinates past the sheet are clamped to its edges and reversed corners are
            ' swapped. Excel instead raises an error for an Offset or Resize that leaves the
            ' sheet.
            R1 = Math.Max(1, Math.Min(row1, row2)) : R2 = Math.Min(_Worksheet.MaxRow, Math.Max(row1, row2))
            C1 = Math.Max(1, Math.Min(col1, col2)) : C2 = Math.Min(_Worksheet.MaxCol, Math.Max(col1, col2))
            kind_v = k
        End Sub

        Friend Function Bound(ByVal other As Range) As Range
            Return New Range(Sheet, Math.Min(R1, other.R1), Math.Min(C1, other.C1), Math.Max(R2, other.R2), Math.Max(C2, other.C2))
        End Function

        Private ReadOnly Property IsCell As Boolean
            Get
                Return R1 = R2 AndAlso C1 = C2
            End Get
        End Property

        ' ---- position and shape ----

        Public ReadOnly Property Application As Application
            Get
                Return Sheet.Application
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Parent As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        ''' <summary>Cells in the block; rows for Rows, columns for Columns.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Select Case kind_v
                    Case Kind.Rows : Return R2 - R1 + 1
                    Case Kind.Columns : Return C2 - C1 + 1
                    ' The cell count is capped at Integer.MaxValue. Excel's Count raises an
                    ' overflow error for blocks this large.
                    Case Else : Return CInt(Math.Min(Integer.MaxValue, CLng(R2 - R1 + 1) * (C2 - C1 + 1)))
                End Select
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, Kind.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, Kind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, Kind.Columns)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Sheet, R1, 1, R2, _Worksheet.MaxCol, Kind.Rows)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, 1, C1, _Worksheet.MaxRow, C2, Kind.Columns)
            End Get
        End Property

        ''' <summary>
        ''' Item(row, column) counts from this block's top-left cell. With one argument: the n-th
        ''' row of Rows, the n-th column of Columns (or a letter such as "B"), the n-th cell
        ''' (row by row) of a block, or an address inside the block.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                If ColumnIndex IsNot Nothing AndAlso Not TypeOf ColumnIndex Is System.Reflection.Missing Then
                    Dim c As Integer = If(TypeOf ColumnIndex Is String, Excel.Address.ColumnNumber(CStr(ColumnIndex)), CInt(ColumnIndex))
                    Return New Range(Sheet, R1 + CInt(RowIndex) - 1, C1 + c - 1, R1 + CInt(RowIndex) - 1, C1 + c - 1)
                End If
                If TypeOf RowIndex Is String Then
                    Dim s As String = CStr(RowIndex)
                    If kind_v = Kind.Columns AndAlso Not s.Contains(":") Then s = s & ":" & s
                    Dim r As Range = Excel.Address.Parse(Sheet, s)
                    Return r.Offset(R1 - 1, C1 - 1)
                End If
                Dim n As Integer = CInt(RowIndex)
                Select Case kind_v
                    Case Kind.Rows : Return New Range(Sheet, R1 + n - 1, C1, R1 + n - 1, C2, Kind.Rows)
                    Case Kind.Columns : Return New Range(Sheet, R1, C1 + n - 1, R2, C1 + n - 1, Kind.Columns)
                    Case Else
                        Dim w As Integer = C2 - C1 + 1
                        Return New Range(Sheet, R1 + (n - 1) \ w, C1 + (n - 1) Mod w, R1 + (n - 1) \ w, C1 + (n - 1) Mod w)
                End Select
            End Get
        End Property

        Public ReadOnly Property Offset(Optional ByVal RowOffset As Object = Nothing, Optional ByVal ColumnOffset As Object = Nothing) As Range
            Get
                Dim dr As Integer = If(RowOffset Is Nothing OrElse TypeOf RowOffset Is System.Reflection.Missing, 0, CInt(RowOffset))
                Dim dc As Integer = If(ColumnOffset Is Nothing OrElse TypeOf ColumnOffset Is System.Reflection.Missing, 0, CInt(ColumnOffset))
                Return New Range(Sheet, R1 + dr, C1 + dc, R2 + dr, C2 + dc, kind_v)
            End Get
        End Property

        Public ReadOnly Property Resize(Optional ByVal RowSize As Object = Nothing, Optional ByVal ColumnSize As Object = Nothing) As Range
            Get
                Dim nr As Integer = If(RowSize Is Nothing OrElse TypeOf RowSize Is System.Reflection.Missing, R2 - R1 + 1, CInt(RowSize))
                Dim nc As Integer = If(ColumnSize Is Nothing OrElse TypeOf ColumnSize Is System.Reflection.Missing, C2 - C1 + 1, CInt(ColumnSize))
                Return New Range(Sheet, R1, C1, R1 + nr - 1, C1 + nc - 1)
            End Get
        End Property

        ''' <summary>As Ctrl+arrow: to the edge of the filled block, or on to the next filled cell, or the sheet edge.</summary>
        Public ReadOnly Property [End](ByVal Direction As XlDirection) As Range
            Get
                Dim dr As Integer = 0, dc As Integer = 0
                Select Case Direction
                    Case XlDirection.xlUp : dr = -1
                    Case XlDirection.xlDown : dr = 1
                    Case XlDirection.xlToLeft : dc = -1
                    Case XlDirection.xlToRight : dc = 1
                End Select
                Dim r As Integer = R1, c As Integer = C1
                If Not Inside(r + dr, c + dc) Then Return New Range(Sheet, r, c, r, c)
                If Sheet.HasCell(r, c) AndAlso Sheet.HasCell(r + dr, c + dc) Then
                    Do While Inside(r + dr, c + dc) AndAlso Sheet.HasCell(r + dr, c + dc)
                        r += dr : c += dc
                    Loop
                    Return New Range(Sheet, r, c, r, c)
                End If
                Do
                    r += dr : c += dc
                    If Sheet.HasCell(r, c) Then Exit Do
                    ' Beyond the last written row/column every cell is empty.
                    If dr = 1 AndAlso r >= Sheet.UsedRows Then r = _Worksheet.MaxRow : Exit Do
                    If dc = 1 AndAlso c >= Sheet.UsedCols Then c = _Worksheet.MaxCol : Exit Do
                    If dr = -1 AndAlso r > Sheet.UsedRows + 1 Then r = Sheet.UsedRows + 1
                    If dc = -1 AndAlso c > Sheet.UsedCols + 1 Then c = Sheet.UsedCols + 1
                    If Not Inside(r + dr, c + dc) Then Exit Do
                Loop
                Return New Range(Sheet, r, c, r, c)
            End Get
        End Property

        Private Shared Function Inside(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r >= 1 AndAlso r <= _Worksheet.MaxRow AndAlso c >= 1 AndAlso c <= _Worksheet.MaxCol
        End Function

        ''' <summary>The filled block around this cell, bounded by empty rows and columns.</summary>
        Public ReadOnly Property CurrentRegion As Range
            Get
                Dim t As Integer = R1, l As Integer = C1, b As Integer = R2, rt As Integer = C2
                Dim grown As Boolean = True
                Do While grown
                    grown = False
                    If t > 1 AndAlso AnyFilled(t - 1, l - 1, t - 1, rt + 1) Then t -= 1 : grown = True
                    If b < Sheet.UsedRows AndAlso AnyFilled(b + 1, l - 1, b + 1, rt + 1) Then b += 1 : grown = True
                    If l > 1 AndAlso AnyFilled(t - 1, l - 1, b + 1, l - 1) Then l -= 1 : grown = True
                    If rt < Sheet.UsedCols AndAlso AnyFilled(t - 1, rt + 1, b + 1, rt + 1) Then rt += 1 : grown = True
                Loop
                Return New Range(Sheet, t, l, b, rt)
            End Get
        End Property

        Private Function AnyFilled(ByVal ra As Integer, ByVal ca As Integer, ByVal rb As Integer, ByVal cb As Integer) As Boolean
            For r As Integer = Math.Max(1, ra) To rb
                For c As Integer = Math.Max(1, ca) To cb
                    If Sheet.HasCell(r, c) Then Return True
                Next
            Next
            Return False
        End Function

        Public ReadOnly Property SpecialCells(ByVal Type As XlCellType, Optional ByVal Value_ As Object = Nothing) As Range
            Get
                ' xlCellTypeLastCell: the last row and column ever written.
                Return New Range(Sheet, Math.Max(1, Sheet.UsedRows), Math.Max(1, Sheet.UsedCols), Math.Max(1, Sheet.UsedRows), Math.Max(1, Sheet.UsedCols))
            End Get
        End Property

        Public ReadOnly Property Address(Optional ByVal RowAbsolute As Object = True, Optional ByVal ColumnAbsolute As Object = True,
                                         Optional ByVal ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1,
                                         Optional ByVal External As Object = Nothing, Optional ByVal RelativeTo As Object = Nothing) As String
            Get
                ' ReferenceStyle, External and RelativeTo are ignored. The text is always A1 style
                ' without a sheet or book prefix.
                Dim ra As Boolean = RowAbsolute Is Nothing OrElse TypeOf RowAbsolute Is System.Reflection.Missing OrElse CBool(RowAbsolute)
                Dim ca As Boolean = ColumnAbsolute Is Nothing OrElse TypeOf ColumnAbsolute Is System.Reflection.Missing OrElse CBool(ColumnAbsolute)
                Return Excel.Address.Format(R1, C1, R2, C2, ra, ca)
            End Get
        End Property

        ' ---- contents ----

        ''' <summary>One cell: its value. A block: a 1-based (rows, columns) array.</summary>
        Public Property Value(Optional ByVal RangeValueDataType As Object = Nothing) As Object
            Get
                If IsCell Then Return Sheet.GetCell(R1, C1)
                ' The array is cut off at the last written row and column, so it can be smaller
                ' than the block. Excel returns an array the full size of the range.
                ' RangeValueDataType is ignored.
                Dim nr As Integer = Math.Min(R2, Math.Max(R1, Sheet.UsedRows)) - R1 + 1
                Dim nc As Integer = Math.Min(C2, Math.Max(C1, Sheet.UsedCols)) - C1 + 1
                Dim a As Array = Array.CreateInstance(GetType(Object), New Integer() {nr, nc}, New Integer() {1, 1})
                For r As Integer = 0 To nr - 1
                    For c As Integer = 0 To nc - 1
                        a.SetValue(Sheet.GetCell(R1 + r, C1 + c), r + 1, c + 1)
                    Next
                Next
                Return a
            End Get
            Set(ByVal v As Object)
                If TypeOf v Is Array Then
                    Dim a As Array = DirectCast(v, Array)
                    If a.Rank = 2 Then
                        ' If the array is smaller than the range, the cells it does not reach keep
                        ' their old values. Excel writes #N/A into them instead.
                        For r As Integer = 0 To Math.Min(a.GetLength(0), R2 - R1 + 1) - 1
                            For c As Integer = 0 To Math.Min(a.GetLength(1), C2 - C1 + 1) - 1
                                Sheet.SetCell(R1 + r, C1 + c, a.GetValue(a.GetLowerBound(0) + r, a.GetLowerBound(1) + c))
                            Next
                        Next
                    Else
                        For c As Integer = 0 To Math.Min(a.Length, C2 - C1 + 1) - 1
                            Sheet.SetCell(R1, C1 + c, a.GetValue(a.GetLowerBound(0) + c))
                        Next
                    End If
                    Return
                End If
                For r As Integer = R1 To R2
                    For c As Integer = C1 To C2
                        Sheet.SetCell(r, c, v)
                    Next
                Next
            End Set
        End Property

        Public Property Value2 As Object
            Get
                ' This returns exactly what Value returns. In Excel, Value2 gives dates and
                ' currency as plain Doubles.
                Return Value
            End Get
            Set(ByVal v As Object)
                Value = v
            End Set
        End Property

        ''' <summary>The formula is kept as the cell's text (it is not calculated).</summary>
        Public Property Formula As Object
            Get
                Return Value
            End Get
            Set(ByVal v As Object)
                Value = v
            End Set
        End Property

        Public ReadOnly Property Text As Object
            Get
                ' NumberFormat and column width play no part in this text, unlike Excel's Text,
                ' which formats the value and can show "####".
                Return WorkbookFile.CellText(Sheet.GetCell(R1, C1))
            End Get
        End Property

        Public Sub ClearContents()
            For Each k As Long In Sheet.Data.Keys.ToList()
                Dim r As Integer = CInt(k >> 16), c As Integer = CInt(k And &HFFFF)
                If r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2 Then Sheet.Data.Remove(k)
            Next
        End Sub

        Public Sub Clear()
            ' Only values are removed. Formatting lives on each Range object rather than on the
            ' cells, so Excel's clearing of formats has no counterpart here.
            ClearContents()
        End Sub

        ''' <summary>Fills Destination from this block, repeating its values.</summary>
        Public Sub AutoFill(ByVal Destination As Range, Optional ByVal Type As XlAutoFillType = XlAutoFillType.xlFillDefault)
            ' Type is ignored, and values are always copied in repeating tiles. Excel's default
            ' fill extends series such as 1, 2 into 3, 4.
            Dim h As Integer = R2 - R1 + 1, w As Integer = C2 - C1 + 1
            For r As Integer = Destination.R1 To Destination.R2
                For c As Integer = Destination.C1 To Destination.C2
                    Sheet.SetCell(r, c, Sheet.GetCell(R1 + (r - Destination.R1) Mod h, C1 + (c - Destination.C1) Mod w))
                Next
            Next
        End Sub

        Public Sub [Select]()
            Sheet.Application.Selection = Me
        End Sub

        Public Sub Activate()
            Sheet.Application.Selection = Me
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of Range)
            Select Case kind_v
                Case Kind.Rows
                    ' Enumeration stops at the last written row or column. Excel enumerates every
                    ' row, column or cell of the range.
                    For r As Integer = R1 To Math.Min(R2, Math.Max(R1, Sheet.UsedRows)) : list.Add(Item(r - R1 + 1)) : Next
                Case Kind.Columns
                    For c As Integer = C1 To Math.Min(C2, Math.Max(C1, Sheet.UsedCols)) : list.Add(Item(c - C1 + 1)) : Next
                Case Else
                    For r As Integer = R1 To Math.Min(R2, Math.Max(R1, Sheet.UsedRows))
                        For c As Integer = C1 To Math.Min(C2, Math.Max(C1, Sheet.UsedCols))
                            list.Add(New Range(Sheet, r, c, r, c))
                        Next
                    Next
            End Select
            Return list.GetEnumerator()
        End Function

        ''' <summary>The values written in the block.</summary>
        Friend Function FilledValues() As List(Of Object)
            Dim list As New List(Of Object)
            For Each kv In Sheet.Data
                Dim r As Integer = CInt(kv.Key >> 16), c As Integer = CInt(kv.Key And &HFFFF)
                If r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2 Then list.Add(kv.Value)
            Next
            Return list
        End Function

        ' ---- formatting, kept as plain values ----

        Public ReadOnly Property Font As New Font
        Public ReadOnly Property Interior As New Interior
        Public ReadOnly Property Borders As New Borders
        Public Property NumberFormat As Object = "General"
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property WrapText As Object = False
        Public Property Orientation As Object = 0
        Public Property ColumnWidth As Object = 8.43
        Public Property RowHeight As Object = 15.0
        Public Property Hidden As Object = False
        Public Property MergeCells As Object = False
        Public Property Comment As String

        Public ReadOnly Property Left As Double
            Get
                ' Every column counts as 48 points whatever its ColumnWidth. Top and Height use
                ' only this Range object's RowHeight, not the real heights of the rows above.
                Return (C1 - 1) * 48.0
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                Return (R1 - 1) * CDbl(RowHeight)
            End Get
        End Property

        Public ReadOnly Property Width As Double
            Get
                Return (C2 - C1 + 1) * CDbl(ColumnWidth) * 48.0 / 8.43
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return (R2 - R1 + 1) * CDbl(RowHeight)
            End Get
        End Property

        Public Sub Merge(Optional ByVal Across As Object = Nothing)
            ' Only the flag changes. Cell values stay as they are, whereas Excel keeps just the
            ' top-left value of a merged block.
            MergeCells = True
        End Sub

        Public Sub UnMerge()
            MergeCells = False
        End Sub

        ''' <summary>
        ''' Does nothing, so ColumnWidth and RowHeight keep their values.
        ''' </summary>
        Public Sub AutoFit()
        End Sub

        Public Function AddComment(Optional ByVal Text As Object = Nothing) As Object
            ' A plain string is returned, not a Comment object. Adding a second comment simply
            ' replaces the first instead of raising an error as in Excel.
            Comment = If(Text Is Nothing, "", Text.ToString())
            Return Comment
        End Function

        Public Function BorderAround(Optional ByVal LineStyle As Object = Nothing, Optional ByVal Weight As XlBorderWeight = XlBorderWeight.xlThin,
                                     Optional ByVal ColorIndex As Object = Nothing, Optional ByVal Color As Object = Nothing) As Object
            ' ColorIndex is ignored; only Color is applied to the four edges.
            For Each i As XlBordersIndex In {XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlEdgeTop, XlBordersIndex.xlEdgeBottom, XlBordersIndex.xlEdgeRight}
                Borders(i).LineStyle = LineStyle
                Borders(i).Weight = Weight
                If Color IsNot Nothing AndAlso Not TypeOf Color Is System.Reflection.Missing Then Borders(i).Color = Color
            Next
            Return True
        End Function

        Public Function BorderAround2(Optional ByVal LineStyle As Object = Nothing, Optional ByVal Weight As XlBorderWeight = XlBorderWeight.xlThin,
                                      Optional ByVal ColorIndex As Object = Nothing, Optional ByVal Color As Object = Nothing,
                                      Optional ByVal ThemeColor As Object = Nothing) As Object
            ' ThemeColor is dropped.
            Return BorderAround(LineStyle, Weight, ColorIndex, Color)
        End Function
    End Class

    ''' <summary>A1-style addresses.</summary>
    Friend Module Address

        Friend Function ColumnNumber(ByVal letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters.ToUpperInvariant()
                If ch >= "A"c AndAlso ch <= "Z"c Then n = n * 26 + (AscW(ch) - 64)
            Next
            Return n
        End Function

        Friend Function ColumnLetters(ByVal col As Integer) As String
            Dim s As String = ""
            Do While col > 0
                Dim m As Integer = (col - 1) Mod 26
                s = ChrW(65 + m) & s
                col = (col - 1) \ 26
            Loop
            Return s
        End Function

        Friend Function Format(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, ByVal rowAbs As Boolean, ByVal colAbs As Boolean) As String
            Dim cp As String = If(colAbs, "$", ""), rp As String = If(rowAbs, "$", "")
            If r1 = 1 AndAlso r2 = _Worksheet.MaxRow Then Return cp & ColumnLetters(c1) & ":" & cp & ColumnLetters(c2)
            If c1 = 1 AndAlso c2 = _Worksheet.MaxCol Then Return rp & r1.ToString() & ":" & rp & r2.ToString()
            Dim a As String = cp & ColumnLetters(c1) & rp & r1.ToString()
            If r1 = r2 AndAlso c1 = c2 Then Return a
            Return a & ":" & cp & ColumnLetters(c2) & rp & r2.ToString()
        End Function

        ''' <summary>"A1", "$A$1:C3", "A:C", "2:5", "Sheet1!A1" (the sheet part is ignored).</summary>
        Friend Function Parse(ByVal ws As Worksheet, ByVal text As String) As Range
            Dim s As String = text.Replace("$", "").Trim()
            If s.Contains("!") Then s = s.Substring(s.LastIndexOf("!"c) + 1)
            Dim parts() As String = s.Split(":"c)
            Dim a = One(parts(0))
            Dim b = If(parts.Length > 1, One(parts(1)), a)
            Dim r1 As Integer = a.Item1, c1 As Integer = a.Item2, r2 As Integer = b.Item1, c2 As Integer = b.Item2
            If r1 = 0 OrElse r2 = 0 Then r1 = 1 : r2 = _Worksheet.MaxRow
            If c1 = 0 OrElse c2 = 0 Then c1 = 1 : c2 = _Worksheet.MaxCol
            Return New Range(ws, r1, c1, r2, c2)
        End Function

        Private Function One(ByVal p As String) As Tuple(Of Integer, Integer)
            Dim letters As String = New String(p.TakeWhile(Function(ch) Char.IsLetter(ch)).ToArray())
            Dim digits As String = p.Substring(letters.Length)
            If letters.Length = 0 AndAlso digits.Length = 0 Then Throw New ArgumentException("Bad cell address: " & p)
            Return Tuple.Create(If(digits.Length = 0, 0, Integer.Parse(digits, CultureInfo.InvariantCulture)), ColumnNumber(letters))
        End Function

    End Module

End Namespace
