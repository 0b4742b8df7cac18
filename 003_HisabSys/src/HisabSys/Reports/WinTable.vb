' Builds one printable report as three row lists: master rows, rows repeated on each page, and
' summary rows. Each is filled by To… methods that copy a caller's template row and then run an
' On… hook. The hook assigns row and column indexes and resolves column widths, and for master
' rows it also carries sum totals forward and groups rows into column and sum blocks. The
' constructor opens the document through TableStart, and rows are accepted only while IsDocuStart
' is true. TableStop either hands the lists to the Excel or Word exporter, when Export was called,
' or passes them to PrintWinTable. During printing PrintVlines draws the registered vertical lines
' on each page.
Option Explicit On

Imports System.Drawing.Printing
Imports HisabSys.ZENVAREX
Imports HisabSys.SystemData
Imports oKSodhana
Imports System.Collections.ObjectModel

Namespace HisabSys.Reports
Public Class WinTable

    ''' <summary>
    ''' Chooses how PrintVlines places vertical lines from the linked row. Blank leaves x and height
    ''' as registered. Top and TopAll take each line's x from the matching column of the linked row.
    ''' TopBottom and TopBottomAll can also recompute the height. The two All variants add extra
    ''' lines when the linked row has more columns than there are lines.
    ''' </summary>
    Public Enum LVLinkTag
        Blank
        Top
        TopAll
        TopBottom
        TopBottomAll
    End Enum
    ''' <summary>
    ''' Picks the progress indicator that TableStart starts. The same indicator is stopped before
    ''' export, printing or the helper dialog. None shows nothing.
    ''' </summary>
    Public Enum eWaitWindType
        None
        WaitWind
        WaitThermo
    End Enum

    ''' <summary>
    ''' Blocks of master rows that share a column layout, filled by OnToTable and OnToSumPrint and
    ''' exposed read-only through ColumnBlocks.
    ''' </summary>
    Private ColumnBlocks_v As List(Of ColumnBlockInfo) = New List(Of ColumnBlockInfo)
    ''' <summary>
    ''' The block currently being extended; Update adds later rows with the same column count to it.
    ''' </summary>
    Private oColumnBlockLst As ColumnBlockInfo = Nothing
    ''' <summary>
    ''' Column count of the row that opened the current block. It starts at -1, so the first row
    ''' with columns always opens a new block.
    ''' </summary>
    Private nLastColCount As Integer = -1
    ''' <summary>
    ''' Export options recorded by Export and passed unchanged to MyExcel.ExportForWinTable at
    ''' TableStop.
    ''' </summary>
    Private bWrapTxtExport As Boolean = False
    Private nRepeatedRows As Integer = 0
    '-------------------------------------Export Settings
    Dim Excel_v As Boolean = False
    Dim ExcelShtNm As String = ""
    Dim ExcelFileNm As String = ""
    Dim bExcelSavePrompt As Boolean = False
    Dim exportTyp As eExport = eExport.Excel2007
    Dim AfterExportJob As MyExcel.eFinishedJob = MyExcel.eFinishedJob.ShowCreatedFile
    '-------------------------------------Export Settings
    '-------------------------------------Export Settings
    Dim Word_v As Boolean = False
    ''' <summary>
    ''' Full target path for Word export, built in Export from the exports folder unless the name
    ''' already holds a drive colon.
    ''' </summary>
    Dim WordFileNm As String = ""
    Dim bWordOpen As Boolean = True
    Dim bWordSavePrompt As Boolean = False
    '-------------------------------------Export Settings
    '
    Private Tools_v As tStringTools = New tStringTools(80)

    ''' <summary>
    ''' Balance brought-forward settings stored by BalanceBf; -1 means not set. They are Friend so
    ''' the printing side can read them.
    ''' </summary>
    Friend bf_colIndex = -1
    Friend bf_w = -1
    Friend bf_x As Integer = -1
    Friend bf_desc As String

    ''' <summary>
    ''' Every master row holding at least one sum column, each added only once by OnToTable.
    ''' </summary>
    Private SumRows_v As List(Of tDocuTbl) = New List(Of tDocuTbl)
    Private oSumBlockLst As ColumnBlockInfo = Nothing
    Private nLstColCount As Integer = -1
    ''' <summary>
    ''' Name of the row that opened the current sum block. A sum row with a different name starts a
    ''' new block in isSumBlockChanged.
    ''' </summary>
    Private cLstSumName As String = "SumName"
    Private SumBlocks_v As List(Of ColumnBlockInfo) = New List(Of ColumnBlockInfo)
    ''' <summary>
    ''' First and last master row indexes that took part in carrying sum totals; both stay -1 until
    ''' the first sum column is processed.
    ''' </summary>
    Private SumRowIndexFirst_v As Integer = -1
    Private SumRowIndexLast_v As Integer = -1
    ''' <summary>
    ''' Rows repeated on every page and rows printed in the summary area, kept apart from the master
    ''' list.
    ''' </summary>
    Private pdRepeat As New List(Of tDocuTbl)
    Private pdSummary As New List(Of tDocuTbl)
    ''' <summary>
    ''' Vertical lines registered with VerticalLines and drawn on every page by PrintVlines.
    ''' </summary>
    Private pdVLines As New List(Of tVerticalLine)
    ''' <summary>
    ''' Wrapper whose Cols hold the row that vertical lines follow, set by VerticalLinesLink.
    ''' </summary>
    Friend oLinkToVL As tDocuTbl = Nothing

    ''' <summary>
    ''' Height in pixels of one text line, used for the summary position, blank row spacing and the
    ''' page-1 offset of linked lines.
    ''' </summary>
    Private Const gLINE_HT = 20
    Private WaitWind_v As eWaitWindType
    Private GTagForeColor_v As Color = Color.Gray
    ''' <summary>
    ''' Template for text printed at the top of following pages, gray and right aligned until the
    ''' NextPageTop… setters change it.
    ''' </summary>
    Private PageTopText_v As tDocuTbl = New tDocuTbl(Me.PgSettings, Me) With {.Color = Color.Gray, .Align = eHoriAlign.Right}
    Private IsDocuStart_v As Boolean = False
    ''' <summary>
    ''' Printer built in TableStop and cleared again after WinTableInit returns. DrawVLineFree reads
    ''' it, so drawing must happen inside that call.
    ''' </summary>
    Private pdPRINTER As PrintWinTable = Nothing

    Private pdDocuTable As New List(Of tDocuTbl)
    Private PgSettings_v As tPgSettings
    Private BottomAlign_v As Boolean = False
    Private CellBorderAssignH_v As Boolean = True
    Private ShowPageBreak_v As Boolean = True
    ''' <summary>
    ''' Row count recorded by TableStop; -1 until then.
    ''' </summary>
    Private RowCount_v As Integer = -1
    '-----------------------------------------------------WATER MARK
    Private SetWaterMark_v As String = ""
    Private WaterMark_v As tWaterMarkWintable = New tWaterMarkWintable()
    '-----------------------------------------------------WATER MARK
    Friend Shared PageCountLast_v As Integer = -1
    Private Print_v As Boolean = False
    Private PreviewCool_v As Boolean = False
    Private PrintWhereMorePage_v As Boolean = False
    Private PreviewWhereMorePage_v As Boolean = False
    Private DisplayLineNo_v As Boolean = False
    Private DisplayRectangles_v As Boolean = False
    Private DisplaySettingsTop_v As Boolean = False
    Private DisplayToBlank_v As Boolean = False
    Private DisplayPixelRuler_v As Boolean = False
    Private DisplayHelperDialog_v As Boolean = False
    Private MyPrintController_v As PrintController = Nothing

    ''' <summary>
    ''' A missing page setting becomes a new tPgSettings on the HisabBill paper. TableStart then
    ''' shows the chosen indicator and clears the lists, so rows can be added straight away.
    ''' </summary>
    Public Sub New(Optional pgSettings As tPgSettings = Nothing, Optional nEjector As Integer = 0, Optional WaitWindType As eWaitWindType = eWaitWindType.WaitWind)
        WaitWind_v = WaitWindType
        If pgSettings Is Nothing Then
            pgSettings = New tPgSettings : pgSettings.SetPaper(pgSettings.Papers.HisabBill)
        End If
        PgSettings_v = pgSettings
        TableStart()
    End Sub

    Public ReadOnly Property Ref As WinTable
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property WaitWind As eWaitWindType
        Get
            Return WaitWind_v
        End Get
    End Property
    Public Property GTagForeColor As Color
        Get
            Return GTagForeColor_v
        End Get
        Set(value As Color)
            GTagForeColor_v = value
        End Set
    End Property
    Friend ReadOnly Property PageTopText As tDocuTbl
        Get
            Return PageTopText_v
        End Get
    End Property
    Public WriteOnly Property NextPageTopText As String
        Set(value As String)
            PageTopText_v.Text = value
        End Set
    End Property
    Public WriteOnly Property NextPageTopColor As Color
        Set(value As Color)
            PageTopText_v.Color = value
        End Set
    End Property
    Public WriteOnly Property NextPageTopAlign As eHoriAlign
        Set(value As eHoriAlign)
            PageTopText_v.Align = value
        End Set
    End Property
    Public WriteOnly Property NextPageTopFont As Font
        Set(value As Font)
            PageTopText_v.Font = value
        End Set
    End Property
    Public ReadOnly Property IsDocuStart As Boolean
        Get
            Return IsDocuStart_v
        End Get
    End Property
    ''' <summary>
    ''' Starts the indicator first, then clears the master and repeat lists only when no document is
    ''' open. A second call while started keeps the rows already added.
    ''' </summary>
    Private Sub TableStart()
        If WaitWind = eWaitWindType.WaitWind Then
            ZENVAREX.WaitWind.Start()
        ElseIf WaitWind = eWaitWindType.WaitThermo Then
            WaitThermo.Start() : WaitThermo.UpdateTitle = "Preparing WinTable ..."
        End If
        If Not IsDocuStart Then
            pdDocuTable.Clear() : pdRepeat.Clear()
            IsDocuStart_v = True
        End If
    End Sub
    Public ReadOnly Property MarginBounds As Rectangle
        Get
            ' Printable area of the current page settings, converted to a Rectangle; all page-size
            ' values below build on it.
            Return ToRectangle(PgSettings.PageSettings.PrintableArea)
        End Get
    End Property
    ''' <summary>
    ''' Top y of the summary block, found by stacking the summary rows up from the bottom of the
    ''' printable area. Example: Top 50, Height 1000 and 3 summary rows give 50 + 1000 - 60 = 990.
    ''' It returns 0 when there are no summary rows.
    ''' </summary>
    Public ReadOnly Property SummaryLocation As Integer
        Get
            Dim nRows As Integer = pdSummary.Count
            Dim nTop As Integer = 0
            If nRows > 0 Then
                Dim nHeight As Integer = MarginBounds.Height
                nTop = nHeight + MarginBounds.Top - nRows * gLINE_HT
            End If
            Return nTop
        End Get
    End Property
    Public ReadOnly Property LinesPerPage As Integer
        Get
            ' Fixed 20-pixel lines; CInt rounds half to even, so a height of 1010 gives 50.5 and
            ' then 50 lines.
            Return CInt(MarginBounds.Height / 20)
        End Get
    End Property
    Public ReadOnly Property PossiblePage As Integer
        Get
            ' Estimates pages from master rows only. 120 rows at 50 lines gives 2.4, floored to 2
            ' plus 1 = 3. An exact 100 rows gives 2 + 1 = 3, and no rows gives 1.
            Dim nPages As Double = MasterRows.Count / LinesPerPage
            Return IIf(nPages <= 0, 1, Math.Floor(nPages) + 1)
        End Get
    End Property
    Protected Friend ReadOnly Property MasterRows As List(Of tDocuTbl)
        Get
            Return pdDocuTable
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return pdDocuTable.Count
        End Get
    End Property
    Public ReadOnly Property CountRepeat As Integer
        Get
            Return pdRepeat.Count
        End Get
    End Property
    Public ReadOnly Property CountSummary As Integer
        Get
            Return pdSummary.Count
        End Get
    End Property
#Region "Cell Coloring and Cell Border"

    ''' <summary>
    ''' Shared by the bordered ToTable, ToRepeat and ToSummary overloads. It copies the template
    ''' into a new row and applies the border to the row itself or to each of its columns. It then
    ''' adds the row to the list named by listTyp and runs that list's hook. Thickness is clamped to
    ''' 1..3. With bSkipExist, cells that already have a border keep it.
    ''' </summary>
    Private Sub ToCellBoderBase(docuTable As tDocuTbl, listTyp As eList, Optional cellBorder As eCellBorder = eCellBorder.None, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        If IsDocuStart Then
            If cellBorder <> eCellBorder.None Then
                If cellBorderThick < 1 Then cellBorderThick = 1
                If cellBorderThick > 3 Then cellBorderThick = 3
            End If
            ' A missing template becomes an empty row, so a plain bordered blank line can still be
            ' added.
            If Nothing Is docuTable Then docuTable = GetNew()

            Dim lTbl As tDocuTbl = GetNew()
            ' The text is read before CloneDeep and assigned again after it, so the new row always
            ' shows the template's current text.
            Dim r As tDocuTbl = lTbl, dText = docuTable.Text
            r.CloneDeep(docuTable)
            r.Text = dText

            ' A row without columns is one cell and gets the border directly; a row with columns
            ' gets it on each column instead.
            If Not r.IsForColumn Then
                If cellBorder <> eCellBorder.None Then
                    If bSkipExist = True Then
                        If r.CellBorder = eCellBorder.None Then
                            r.CellBorder = cellBorder
                            If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then r.CellBorderColo = cellBorderColo
                            r.CellBorderThik = cellBorderThick
                            r.CellBorderLineStyl = cellBorderDashStyle
                        End If
                    Else
                        r.CellBorder = cellBorder
                        If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then r.CellBorderColo = cellBorderColo
                        r.CellBorderThik = cellBorderThick
                        r.CellBorderLineStyl = cellBorderDashStyle
                    End If
                End If
            Else
                For Each cT As tDocuTbl In r.Cols
                    If cellBorder <> eCellBorder.None Then
                        If bSkipExist = True Then
                            If cT.CellBorder = eCellBorder.None Then
                                cT.CellBorder = cellBorder
                                If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then cT.CellBorderColo = cellBorderColo
                                cT.CellBorderThik = cellBorderThick
                                cT.CellBorderLineStyl = cellBorderDashStyle
                            End If
                        Else
                            cT.CellBorder = cellBorder
                            If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then cT.CellBorderColo = cellBorderColo
                            cT.CellBorderThik = cellBorderThick
                            cT.CellBorderLineStyl = cellBorderDashStyle
                        End If
                    End If
                Next
            End If
            r = Nothing
            ' The hook must run after the Add, because each hook finds its row index with IndexOf
            ' on the same list.
            Select Case listTyp
                Case eList.Master
                    pdDocuTable.Add(lTbl)
                    OnToTable(lTbl)
                Case eList.Repeat
                    pdRepeat.Add(lTbl)
                    OnToRepeat(lTbl)
                Case eList.Summary
                    pdSummary.Add(lTbl)
                    OnToSummary(lTbl)
            End Select
        Else
            ' Outside an open document nothing is added, and only a message is shown.
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    ''' <summary>
    ''' Acts only on a row that is in the master list. It recolours the row's own border and every
    ''' column's border.
    ''' </summary>
    Public Sub CellColor(item As tDocuTbl, cellBorderColo As Color)
        If pdDocuTable.IndexOf(item) = -1 Then Exit Sub
        item.CellBorderColo = cellBorderColo

        For Each c As tDocuTbl In item.Cols
            c.CellBorderColo = cellBorderColo
        Next
    End Sub
    ''' <summary>
    ''' Targets the last master row. Nothing happens when the list is empty or the border is None.
    ''' Thickness is clamped to 1..3 before SetCellBorderBase.
    ''' </summary>
    Public Sub SetCurrentCellBorder(cellBorder As eCellBorder, Optional ColumIndexList As String = "",
                                    Optional borderThick As Integer = 1,
                                    Optional borderColo As Color = Nothing, Optional dashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        If pdDocuTable.Count > 0 And cellBorder <> eCellBorder.None Then
            If borderThick < 1 Then borderThick = 1
            If borderThick > 3 Then borderThick = 3
            Dim Index = pdDocuTable.Count - 1, iDocuTable As tDocuTbl = pdDocuTable(Index)
            SetCellBorderBase(iDocuTable, cellBorder, ColumIndexList, borderThick, borderColo, dashStyle, bSkipExist)
        End If
    End Sub

    ''' <summary>
    ''' Applies a border to an existing row. A row without columns is bordered as a whole. A row
    ''' with columns is bordered on all columns when ColumIndexList is empty, otherwise only on the
    ''' listed columns. Existing borders survive when bSkipExist is true.
    ''' </summary>
    Private Sub SetCellBorderBase(item As tDocuTbl, cellBorder As eCellBorder, Optional ColumIndexList As String = "", Optional borderThick As Integer = 1,
                                  Optional borderColo As Color = Nothing, Optional dashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        If pdDocuTable.Count = 0 Then Exit Sub
        If cellBorder = eCellBorder.None Then Exit Sub
        If borderThick < 1 Then borderThick = 1
        If borderThick > 3 Then borderThick = 3
        Dim i As Integer = pdDocuTable.Count - 1

        If Not item.IsForColumn Then
            Dim iCT As tDocuTbl = item
            If bSkipExist = True Then
                If iCT.CellBorder = eCellBorder.None Then
                    iCT.CellBorder = cellBorder
                    If borderColo <> Nothing Or borderColo <> Color.Empty Then iCT.CellBorderColo = borderColo
                    iCT.CellBorderThik = borderThick
                    iCT.CellBorderLineStyl = dashStyle
                End If
            Else
                iCT.CellBorder = cellBorder
                If borderColo <> Nothing Or borderColo <> Color.Empty Then iCT.CellBorderColo = borderColo
                iCT.CellBorderThik = borderThick
                iCT.CellBorderLineStyl = dashStyle
            End If
            iCT = Nothing
        Else
            Dim j As Integer = -1
            If IsEmpty(ColumIndexList) Then
                For Each cT As tDocuTbl In item.Cols
                    If bSkipExist = True Then
                        If cT.CellBorder = eCellBorder.None Then
                            cT.CellBorder = cellBorder
                            If borderColo <> Nothing Or borderColo <> Color.Empty Then cT.CellBorderColo = borderColo
                            cT.CellBorderThik = borderThick
                            cT.CellBorderLineStyl = dashStyle
                        End If
                    Else
                        cT.CellBorder = cellBorder
                        If borderColo <> Nothing Or borderColo <> Color.Empty Then cT.CellBorderColo = borderColo
                        cT.CellBorderThik = borderThick
                        cT.CellBorderLineStyl = dashStyle
                    End If
                Next
            Else
                ' Parses the comma list. With a 4-column row, "0, 2,x,9" yields [0,2]: "x" is not
                ' numeric and 9 is beyond the last index. A repeated index is applied again.
                Dim parts = ColumIndexList.Split(CChar(",")), s As New List(Of Integer)
                For Each str As String In parts
                    If IsEmpty(str.Trim) Then Continue For
                    If IsNumeric(str.Trim) Then
                        Dim nVal As Integer = CInt(Val(str))
                        If nVal >= 0 And nVal <= item.Cols.Count - 1 Then s.Add(nVal)
                    End If
                Next
                parts = Nothing
                For Each k As Integer In s
                    j = k
                    If j <> -1 Then
                        If bSkipExist = True Then
                            If item.Cols(j).CellBorder = eCellBorder.None Then
                                item.Cols(j).CellBorder = cellBorder
                                If borderColo <> Nothing Or borderColo <> Color.Empty Then item.Cols(j).CellBorderColo = borderColo
                                item.Cols(j).CellBorderThik = borderThick
                                item.Cols(j).CellBorderLineStyl = dashStyle
                            End If
                        Else
                            item.Cols(j).CellBorder = cellBorder
                            If borderColo <> Nothing Or borderColo <> Color.Empty Then item.Cols(j).CellBorderColo = borderColo
                            item.Cols(j).CellBorderThik = borderThick
                            item.Cols(j).CellBorderLineStyl = dashStyle
                        End If
                    End If
                Next
            End If
        End If
    End Sub
#End Region
#Region "Column Blocks ;With Sum or not"
    Public ReadOnly Property ColumnBlocks As ReadOnlyCollection(Of ColumnBlockInfo)
        Get
            ' Wraps the live list, so the view reflects blocks added later; it is a fresh wrapper
            ' on each read.
            Return New ReadOnlyCollection(Of ColumnBlockInfo)(ColumnBlocks_v)
        End Get
    End Property

    ''' <summary>
    ''' Widest first row across all column blocks, never less than 1, even when no blocks exist.
    ''' </summary>
    Public Function GetMaxColsCount() As Integer
        Dim n As Integer = 1
        For Each c As ColumnBlockInfo In ColumnBlocks
            n = Math.Max(n, c.RowFirst.Cols.Count)
        Next
        Return n
    End Function

    ''' <summary>
    ''' Reports a new column block when this columned row's column count differs from the count that
    ''' opened the last block, and stores the new count. Non-column rows return False and leave the
    ''' count alone. Example: rows with 3, 3, 5, 3 columns open blocks at the first row, the
    ''' 5-column row and the last row.
    ''' </summary>
    Private Function isColumnBlockChanged(r As tDocuTbl) As Boolean
        Dim b As Boolean = False, index = r.RowIndex
        If Not r.IsForColumn Then Return b
        If Not (pdDocuTable(index).Cols.Count = nLastColCount) Then
            b = True
            nLastColCount = pdDocuTable(index).Cols.Count
        End If
        Return b
    End Function

    ''' <summary>
    ''' Checks only the immediately previous master row. A row with a different count in between,
    ''' such as a blank or a line, stops the current block from being extended.
    ''' </summary>
    Private Function isColumnBlockSame(r As tDocuTbl) As Boolean
        Dim b As Boolean = False, index = r.RowIndex
        If Not r.IsForColumn Then Return b
        Dim prevBlock = index - 1
        Dim LastBlock = index
        If (pdDocuTable(prevBlock).Cols.Count = pdDocuTable(LastBlock).Cols.Count) Then b = True
        Return b
    End Function

    ''' <summary>
    ''' Delegates the search to FindDc of the first block, passing the whole block list; it returns
    ''' Nothing when no block exists.
    ''' </summary>
    Public Function FindInColumnBlocks(dc As tDocuTbl) As ColumnBlockInfo
        If ColumnBlocks_v.Count > 0 Then Return ColumnBlocks_v(0).FindDc(dc, ColumnBlocks_v) Else Return Nothing
    End Function

#End Region
    ''' <summary>
    ''' Builds an unattached row. Empty colour becomes black, and sizes below 7 become 10. A text of
    ''' two ChrW(27) characters keeps the template's own text. With a template the row is cloned and
    ''' given cText. Without one, a fresh row gets cText, and the Arial font, colour and alignment
    ''' only when colNo is 0.
    ''' </summary>
    Private Function ConvertToDocuTable(cText As String, docuTable As tDocuTbl, colo As Color, Optional colNo As Integer = -1, Optional style As FontStyle = FontStyle.Regular, Optional siz As Single = 10.0F, Optional align As eHoriAlign = eHoriAlign.Left) As tDocuTbl
        If colo = Nothing OrElse colo = Color.Empty Then colo = Color.Black
        If siz < 7.0F Then siz = 10.0F
        If cText = ChrW(27) & ChrW(27) Then
            If docuTable IsNot Nothing Then cText = docuTable.Text Else cText = ""
        End If
        If docuTable IsNot Nothing Then
            Dim cloneTbl As tDocuTbl = GetNew(), c As tDocuTbl = cloneTbl
            c.CloneDeep(docuTable)
            c.Text = cText
            c = Nothing
            Return cloneTbl
        Else
            Dim newTbl As tDocuTbl = GetNew(), n As tDocuTbl = newTbl
            n.Text = cText
            Dim fnt As Font = New Font("Arial", siz, style)
            If colNo = 0 Then
                n.Align = align : n.Font = fnt : n.Color = colo
            End If
            n = Nothing
            Return newTbl
        End If
    End Function
    Private Function ToDocuTable(cText As String, docuTable As tDocuTbl, pdList As List(Of tDocuTbl)) As tDocuTbl
        Dim newTbl As tDocuTbl = ConvertToDocuTable(cText, docuTable, Color.Empty, -1, FontStyle.Regular, 10.0F, eHoriAlign.Left)
        pdList.Add(newTbl)
        Return newTbl
    End Function
    ''' <summary>
    ''' Only records the export settings; the file is written later, when TableStop sees the Excel
    ''' or Word flag. The extension follows the export type, for example "Sales" with Excel2007
    ''' becomes "Sales.xlsx" through ForceExt. An empty sheet name becomes "Sheet1".
    ''' </summary>
    Public Sub Export(sheetName As String, exportTyp As eExport, Optional bWrapTxt As Boolean = False, Optional nRepeatedRows As Integer = 0,
                      Optional bPromptForSaveFile As Boolean = False, Optional AfterExportJob As MyExcel.eFinishedJob = MyExcel.eFinishedJob.ShowCreatedFile)
        sheetName = IIf(IsEmpty(sheetName), "Sheet1", sheetName)
        ExcelShtNm = sheetName : bWrapTxtExport = bWrapTxt : Me.nRepeatedRows = nRepeatedRows
        Dim ext = "xlsx"
        Select Case exportTyp
            Case eExport.CSV
                ext = "csv"
            Case eExport.Html
                ext = "html"
            Case eExport.Text
                ext = "txt"
            Case eExport.TextUnicode
                ext = "txt"
            Case eExport.PDF
                ext = "pdf"
            Case eExport.Word
                ext = "docx"
            Case Else
                ext = "xlsx"
        End Select
        If exportTyp = eExport.CSV Or exportTyp = eExport.Excel2007 Then
            ExcelFileNm = oLIB.Files.ForceExt(sheetName, ext)
            Me.AfterExportJob = CType(CInt(AfterExportJob = MyExcel.eFinishedJob.ShowCreatedFile), MyExcel.eFinishedJob)
        Else
            ExcelFileNm = oLIB.Files.ForceExt(sheetName, ext)
            If exportTyp = eExport.Word Then
                ' A name holding ":" is used as a full path as it stands. Any other name is placed
                ' under Master.ExportsPath.
                WordFileNm = IIf(sheetName.Contains(":"), "", AddBs(Master.ExportsPath)) + ExcelFileNm
                bWordOpen = AfterExportJob = MyExcel.eFinishedJob.ShowCreatedFile
                bWordSavePrompt = bPromptForSaveFile
            Else
                Me.AfterExportJob = CType(CInt(AfterExportJob = MyExcel.eFinishedJob.ShowCreatedFile), MyExcel.eFinishedJob)
            End If
        End If
        bExcelSavePrompt = bPromptForSaveFile
        Me.exportTyp = exportTyp
        ' Word and Excel have separate flags. If both have been set by two calls, TableStop
        ' exports to Excel, because it checks Excel first.
        If exportTyp = eExport.Word Then
            Word_v = True
        Else
            Excel_v = True
        End If
    End Sub

    Public ReadOnly Property Excel As Boolean
        Get
            Return Excel_v
        End Get
    End Property

    ''' <summary>
    ''' Stops the indicator and brings the last screen forward before exporting. The master and
    ''' summary lists and this table go to MyExcel. The save prompt is forced when no file name was
    ''' recorded.
    ''' </summary>
    Friend Sub ToExcel()
        If WaitWind = eWaitWindType.WaitWind Then
            ZENVAREX.WaitWind.Stop(Nothing)
        ElseIf WaitWind = eWaitWindType.WaitThermo Then
            WaitThermo.Stop(Nothing)
        End If
        oLIB.Systems.ActivateLastScreen()
        Dim xl As MyExcel = New MyExcel()
        xl.ExportForWinTable(ExcelShtNm, ExcelFileNm, pdDocuTable, pdSummary, Me, IIf(IsEmpty(ExcelFileNm), True, bExcelSavePrompt), exportTyp, AfterExportJob, bWrapTxtExport, nRepeatedRows)
    End Sub

    Public ReadOnly Property Word As Boolean
        Get
            Return Word_v
        End Get
    End Property

    ''' <summary>
    ''' Same sequence as ToExcel for Word. Only the master rows are exported, and the prompt is
    ''' forced when WordFileNm is empty.
    ''' </summary>
    Private Sub ToWord()
        If WaitWind = eWaitWindType.WaitWind Then
            ZENVAREX.WaitWind.Stop(Nothing)
        ElseIf WaitWind = eWaitWindType.WaitThermo Then
            WaitThermo.Stop(Nothing)
        End If

        MyWord.ExportByWinTable(pdDocuTable, Me, WordFileNm, bWordOpen, IIf(IsEmpty(WordFileNm), True, bWordSavePrompt))
    End Sub
#Region "FONT"
    ''' <summary>
    ''' Builds on the single-argument overload and then overrides the text; the copy is not added to
    ''' any list.
    ''' </summary>
    Public Function GetClone(cText As String, docuTable As tDocuTbl) As tDocuTbl
        If IsDocuStart Then
            Dim ds As tDocuTbl = GetClone(docuTable)
            ds.Text = cText
            Return ds
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns an unattached copy of the template, or a blank row when the template is Nothing.
    ''' Outside an open document it shows a message and returns Nothing.
    ''' </summary>
    Public Function GetClone(docuTable As tDocuTbl) As tDocuTbl
        If IsDocuStart Then
            Dim dText As String = ""
            If Nothing IsNot docuTable Then
                dText = docuTable.Text
                Dim lTbl As tDocuTbl = GetNew, r As tDocuTbl = lTbl
                r.CloneDeep(docuTable)
                r.Text = dText
                r = Nothing
                Return lTbl
            Else
                Return GetNew()
            End If
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If
    End Function
    Public ReadOnly Property Tools As tStringTools
        Get
            Return Tools_v
        End Get
    End Property
    Public ReadOnly Property RsSymbol As String
        Get
            Return oLIB.CULTURE.IndianCurrencySymbol
        End Get
    End Property
    ''' <summary>
    ''' New rows are bound to this table's page settings and owner, so their page widths follow the
    ''' current paper.
    ''' </summary>
    Public Function GetNew() As tDocuTbl
        Return New tDocuTbl(PgSettings, Me)
    End Function
    Public Function GetNew(txt As String, Optional widt As Integer = 0) As tDocuTbl
        Dim newTbl = GetNew(), n = newTbl
        n.Text = txt : n.Width = widt
        n = Nothing
        Return newTbl
    End Function

    ''' <summary>
    ''' Bounds-checked read from the list named by listTyp; an out-of-range index or an unknown list
    ''' gives Nothing.
    ''' </summary>
    Friend Function GetMasterItem(index As Integer, listTyp As eList) As tDocuTbl
        If listTyp = eList.Master Then
            If index > -1 And index <= pdDocuTable.Count - 1 Then Return pdDocuTable(index) Else Return Nothing
        ElseIf listTyp = eList.Summary Then
            If index > -1 And index <= pdSummary.Count - 1 Then Return pdSummary(index) Else Return Nothing
        ElseIf listTyp = eList.Repeat Then
            If index > -1 And index <= pdRepeat.Count - 1 Then Return pdRepeat(index) Else Return Nothing
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Sizes below 7 are replaced by 10, so 6.5 becomes 10 while 8 stays 8. The family and, where
    ''' not given, the style come from the source font.
    ''' </summary>
    Public Function Font2Font(sourceFont As Font, siz As Single) As Font
        If siz < 7.0F Then siz = 10.0F
        Return New Font(sourceFont.FontFamily, siz, sourceFont.Style)
    End Function
    Public Function Font2Font(sourceFont As Font, style As FontStyle) As Font
        Return New Font(sourceFont.FontFamily, sourceFont.Size, style)
    End Function
    Public Function Font2Font(sourceFont As Font, siz As Single, style As FontStyle) As Font
        If siz < 7.0F Then siz = 10.0F
        Return New Font(sourceFont.FontFamily, siz, style)
    End Function
    ''' <summary>
    ''' Enumerates the families installed on the machine, in the order InstalledFontCollection
    ''' reports them.
    ''' </summary>
    Public Function GetFontList() As List(Of String)
        Dim Fonts As New List(Of String)
        Dim fonts_collection = New System.Drawing.Text.InstalledFontCollection
        Dim fontFamilies() As FontFamily = fonts_collection.Families
        For Each Font As FontFamily In fontFamilies : Fonts.Add(Font.Name) : Next
        Return Fonts
    End Function
    Public Function InstalledFontCount() As Integer
        Return GetFontList.Count
    End Function
#End Region

    Public Function FormatDec(nNum As Decimal, Optional nDec As Integer = 2) As String
        Return oLIB.Strings.NumbToString(nNum, nDec)
    End Function
    Public Function NumSpell(nNum As Decimal) As String
        Return oLIB.N2W(nNum)
    End Function

    ''' <summary>
    ''' An empty text returns "" at once; Normal, or any case not listed, returns the text
    ''' unchanged.
    ''' </summary>
    Public Function GetCasing(txt As String, Optional casing As eStrngCase = eStrngCase.Normal) As String
        If txt.Length <= 0 Then Return ""
        Select Case casing
            Case eStrngCase.Lower : txt = txt.ToLower
            Case eStrngCase.Upper : txt = txt.ToUpper
            Case eStrngCase.Proper : txt = oLIB.Strings.ToProper(txt)
            Case eStrngCase.ProperWords : txt = oLIB.Strings.ToProperWords(txt)
            Case eStrngCase.ProperSentence : txt = oLIB.Strings.ToProperSentence(txt)
            Case eStrngCase.Toggle : txt = oLIB.Strings.ToggleCase(txt)
        End Select
        Return txt
    End Function

    ''' <summary>
    ''' Each On… hook calls this first. A line row is forced to character trimming without wrap and
    ''' loses any columns, so it is always drawn as a single cell.
    ''' </summary>
    Private Sub LineScrutiny(dc As tDocuTbl)
        If Nothing Is dc Then Exit Sub
        If Not dc.Line Then Exit Sub
        dc.Ellipsis = Drawing.StringTrimming.Character : dc.WrapText = False
        If dc.Cols.Count > 0 Then dc.Cols.Clear()
    End Sub
    ''' <summary>
    ''' Pixel-width line. A width of 0 or less means the full page width. X is set from the
    ''' alignment. Example: left margin 50, PgWidth 700 and width 300 centred give X = (50 + 700 -
    ''' 300) / 2 = 225. A default-width line stays at the left margin even when centred.
    ''' </summary>
    Public Function Line(Optional nWidth As Integer = 0, Optional align As eHoriAlign = eHoriAlign.Left, Optional bAutoWidth As Boolean = True) As tDocuTbl
        Dim nDefaultWidth As Boolean = nWidth <= 0
        Dim LineDocuTable = GetNew()
        Dim iT As tDocuTbl = LineDocuTable
        If nWidth <= 0 Then nWidth = iT.PgWidth
        iT.Align = align : iT.Line = True : iT.AutoWidth = bAutoWidth : iT.Width = nWidth
        iT.WidthOfCol = nWidth
        Dim nCols As Integer = CInt(iT.W / iT.Scale1 - 1)
        If bAutoWidth Then If nWidth > 0 Then nCols = CInt(iT.Width / iT.Scale1 - 1)
        Select Case align
            Case eHoriAlign.Left : iT.X = iT.PgSettings.Margins.Left
            Case eHoriAlign.Center
                If nDefaultWidth Then iT.X = iT.PgSettings.Margins.Left Else iT.X = CInt((iT.PgSettings.Margins.Left + iT.PgWidth - iT.Width) / 2)
            Case eHoriAlign.Right : iT.X = iT.PgSettings.Margins.Left + iT.PgWidth - iT.Width
        End Select

        iT = Nothing
        Return LineDocuTable
    End Function

    ''' <summary>
    ''' Width of the line, alignement of line , test, alignemt of text positions
    ''' </summary>
    ''' <param name="txt"></param>
    ''' <param name="nWidth"></param>
    ''' <param name="alignInpage"></param> Purpose of alignment of the line, Left, Right and Center
    ''' <param name="alignTxt"></param> Text alignment of the text above the line.
    ''' <param name="txtCase"></param> 
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Line(txt As String, Optional nWidth As Integer = 0, Optional alignInpage As eHoriAlign = eHoriAlign.Left, Optional txtCase As eStrngCase = eStrngCase.Normal, Optional alignTxt As eHoriAlign = eHoriAlign.Center) As tDocuTbl
        ' Reuses the pixel-width overload with auto width on, then puts the cased text on the line
        ' with its own text alignment.
        Dim LineDocuTable = Line(nWidth, alignInpage, True)
        Dim iT As tDocuTbl = LineDocuTable
        iT.Align = alignTxt
        iT.Text = iT.GetCasing(txt, txtCase)
        iT = Nothing
        Return LineDocuTable
    End Function
    ''' <summary>
    ''' Width here is a count of character cells: with PgWidth 690, 690 / 8.625 - 1 gives 79. No X
    ''' or alignment is set.
    ''' </summary>
    Public Function Line() As tDocuTbl
        Dim nWidth As Integer = 0
        nWidth = IIf(nWidth <= 0, PgWidth / Scale1 - 1, nWidth)
        Dim LineDocuTable = GetNew()
        Dim iT As tDocuTbl = LineDocuTable
        iT.Line = True : iT.Width = nWidth
        iT = Nothing
        Return LineDocuTable
    End Function
    ''' <summary>
    ''' nos is a count of character cells turned into pixels. For example, 40 gives 40 * 8.625 + 1 =
    ''' 346. WidthOfCol keeps the original count. X follows alignInpage in the same way as the pixel
    ''' overload.
    ''' </summary>
    Public Function Line(nos As Integer, Optional alignInpage As eHoriAlign = eHoriAlign.Left) As tDocuTbl
        Dim LineDocuTable = GetNew()
        Dim iT As tDocuTbl = LineDocuTable
        iT.Align = alignInpage : iT.Line = True : iT.AutoWidth = False : iT.WidthOfCol = nos
        nos = CInt((nos * iT.Scale1 + 1))
        iT.Width = nos
        Select Case alignInpage
            Case eHoriAlign.Left : iT.X = iT.PgSettings.Margins.Left
            Case eHoriAlign.Center : iT.X = CInt((iT.PgSettings.Margins.Left + iT.PgWidth - iT.Width) / 2)
            Case eHoriAlign.Right : iT.X = iT.PgSettings.Margins.Left + iT.PgWidth - iT.Width
        End Select
        iT = Nothing
        Return LineDocuTable
    End Function
    ''' <summary>
    ''' Starts from the parameterless line, so the width is in character cells; the alignment given
    ''' applies to the text.
    ''' </summary>
    Public Function Line(txt As String, Optional alignInpage As eHoriAlign = eHoriAlign.Left, Optional txtCase As eStrngCase = eStrngCase.Normal) As tDocuTbl
        Dim LineDocuTable = Line()
        Dim iT As tDocuTbl = LineDocuTable
        iT.Align = alignInpage
        iT.Text = iT.GetCasing(txt, txtCase)
        iT = Nothing
        Return LineDocuTable
    End Function
    ''' <summary>
    ''' Text row drawn with a line relative to it. lineTyp picks the line position and dashStyl its
    ''' pattern. An empty colour becomes black.
    ''' </summary>
    Public Function LineText(cText As String, nWidth As Integer, colo As Color, Optional align As eHoriAlign = eHoriAlign.Left,
                             Optional bAutoWidth As Boolean = True, Optional lineTyp As eLineTxtType = eLineTxtType.AboveText,
                             Optional dashStyl As Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid) As tDocuTbl
        If colo = Color.Empty Then colo = Color.Black
        Dim lTxt As tDocuTbl = GetNew(), l As tDocuTbl = lTxt
        l.Text = cText : l.Width = nWidth : l.Color = colo : l.Align = align : l.AutoWidth = bAutoWidth : l.LineType = lineTyp : l.DashType = dashStyl
        l = Nothing
        Return lTxt
    End Function
    Public Function LineText(cText As String, nWidth As Integer, Optional align As eHoriAlign = eHoriAlign.Left,
                             Optional bAutoWidth As Boolean = True, Optional lineTyp As eLineTxtType = eLineTxtType.AboveText,
                             Optional dashStyl As Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid) As tDocuTbl
        Return LineText(cText, nWidth, Color.Black, align, bAutoWidth, lineTyp, dashStyl)
    End Function
    ''' <summary>
    ''' Only stores the balance brought-forward settings; nothing is added to the lists.
    ''' </summary>
    Public Sub BalanceBf(SumColIndex As Integer, Optional w As Integer = -1, Optional x As Integer = -1, Optional desc As String = "Balance b/f")
        bf_colIndex = SumColIndex : bf_w = w : bf_x = x : bf_desc = desc
    End Sub
    ''' <summary>
    ''' Always uses column 0; bf_x keeps any value set by an earlier call.
    ''' </summary>
    Public Sub BalanceBf(desc As String, Optional w As Integer = -1)
        bf_colIndex = 0 : bf_w = w : bf_desc = desc
    End Sub

#Region "Sum Blocks"
    Public ReadOnly Property SumRows As ReadOnlyCollection(Of tDocuTbl)
        Get
            Return New ReadOnlyCollection(Of tDocuTbl)(SumRows_v)
        End Get
    End Property
    ''' <summary>
    ''' Only for master-sum rows. A new sum block starts when the row's name differs from the name
    ''' of the last block's first row. That name and the column count are then recorded, so a run of
    ''' same-named sum rows stays in one block.
    ''' </summary>
    Private Function isSumBlockChanged(r As tDocuTbl) As Boolean
        Dim b As Boolean = False, index = r.RowIndex, n As Integer = pdDocuTable(index).Cols.Count, nm As String = r.Name
        If Not r.IsMasterSum Then Return b
        If Not (r.Name = cLstSumName) Then
            b = True
            nLstColCount = pdDocuTable(index).Cols.Count
            cLstSumName = r.Name
        End If
        Return b
    End Function

    ''' <summary>
    ''' Like isColumnBlockSame, it compares the column count with the row immediately before.
    ''' </summary>
    Private Function isSumBlockSame(r As tDocuTbl) As Boolean
        Dim b As Boolean = False, index = r.RowIndex
        If Not r.IsMasterSum Then Return b
        Dim prevBlock = index - 1, LastBlock = index
        If (pdDocuTable(prevBlock).Cols.Count = pdDocuTable(LastBlock).Cols.Count) Then b = True
        Return b
    End Function
    Public ReadOnly Property SumBlocks As ReadOnlyCollection(Of ColumnBlockInfo)
        Get
            Return New ReadOnlyCollection(Of ColumnBlockInfo)(SumBlocks_v)
        End Get

    End Property
    Public ReadOnly Property SumRowIndexFirst As Integer
        Get
            Return SumRowIndexFirst_v
        End Get
    End Property
    Public ReadOnly Property SumRowIndexLast As Integer
        Get
            Return SumRowIndexLast_v
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Adds a blank row to the chosen list. A template gives only its shape: text and images are
    ''' cleared, sum markers are removed so the row adds nothing to totals, and the row is flagged
    ''' blank with the given spacing. Without a template the row is a plain empty row. Thickness is
    ''' clamped to 1..3 when a border is given.
    ''' </summary>
    Private Sub ToBlankBase(docuTable As tDocuTbl, listTyp As eList, Optional cellBorder As eCellBorder = eCellBorder.None, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False, Optional nLineSpaceBefore As Integer = gLINE_HT, Optional BlankHeightAutoFit As Boolean = True)
        If IsDocuStart Then
            If cellBorder <> eCellBorder.None Then
                If cellBorderThick < 1 Then cellBorderThick = 1
                If cellBorderThick > 3 Then cellBorderThick = 3
            End If
            Dim bTable As tDocuTbl = GetNew()
            bTable.Text = ""
            If Nothing IsNot docuTable Then
                Dim r As tDocuTbl = bTable
                r.CloneDeep(docuTable)
                r.Text = "" : r.ImageRemover()
                r.LineSpaceBefore = nLineSpaceBefore : r.IsBlank = True : r.BlankHeightAutoFitSet = BlankHeightAutoFit
                If Not r.IsForColumn Then
                    If cellBorder <> eCellBorder.None Then
                        r.CellBorder = cellBorder
                        If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then r.CellBorderColo = cellBorderColo
                        r.CellBorderThik = cellBorderThick
                        r.CellBorderLineStyl = cellBorderDashStyle
                    End If
                Else
                    For Each c As tDocuTbl In r.Cols
                        c.ImageRemover()
                        If c.IsSum Then
                            c.Text = "" : c.SumRemover()
                        ElseIf c.IsSumText Then
                            c.Text = "" : c.SumRemover()
                        Else
                            c.Text = ""
                        End If

                        If cellBorder <> eCellBorder.None Then
                            c.CellBorder = cellBorder
                            If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then c.CellBorderColo = cellBorderColo
                            c.CellBorderThik = cellBorderThick
                            c.CellBorderLineStyl = cellBorderDashStyle
                        End If
                    Next
                    r.IsMasterSumRemover()
                End If
                r = Nothing
            End If
            ' The list type is stored on the row so later code can tell which list it belongs to.
            bTable.UnderCollection = listTyp
            Select Case listTyp
                Case eList.Master
                    pdDocuTable.Add(bTable)
                    OnToTable(bTable)
                Case eList.Repeat
                    pdRepeat.Add(bTable)
                    OnToRepeat(bTable)
                Case eList.Summary
                    pdSummary.Add(bTable)
                    OnToSummary(bTable)
            End Select
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If

    End Sub
    ''' <summary>
    ''' Unlike the other blank overloads, the spacing defaults to 0 rather than gLINE_HT.
    ''' </summary>
    Public Sub ToBlank(Optional nLineSpace As Integer = 0, Optional BlankHeightAutoFit As Boolean = True)
        ToBlankBase(GetNew, eList.Master, eCellBorder.None, 1, Nothing, Drawing2D.DashStyle.Solid, False, nLineSpace, BlankHeightAutoFit)
    End Sub
    Public Sub ToBlank(docuTable As tDocuTbl)
        ToBlankBase(docuTable, eList.Master, eCellBorder.None, 1, Nothing, Drawing2D.DashStyle.Solid, False, gLINE_HT, True)
    End Sub
    Public Sub ToBlank(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        ToBlankBase(docuTable, eList.Master, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist, gLINE_HT, True)
    End Sub

    ''' <summary>
    ''' Hook for repeat rows. It records the row index, and each column's list, parent row and own
    ''' index. Fixed-width columns keep their width. Percent columns share what is left of the paper
    ''' width minus margins. Example: paper 850, margins 50 + 50 gives 750; fixed columns of 200 and
    ''' 150 leave 400, and a 40 percent column gets 160.
    ''' </summary>
    Protected Sub OnToRepeat(dc As tDocuTbl)
        LineScrutiny(dc)
        Dim index = Me.pdRepeat.IndexOf(dc) : dc.SetRowIndex = index
        If dc.Cols.Count > 0 Then
            Dim colIndex As Integer = Me.pdRepeat.IndexOf(dc)
            dc.SetRowIndex = colIndex
            Dim dcPgSetting As Printing.PageSettings = Me.PgSettings.PageSettings
            ' Uses PaperSize.Width directly, whatever the orientation, unlike PgWidth.
            Dim pgW As Integer = dcPgSetting.PaperSize.Width - dcPgSetting.Margins.Left - dcPgSetting.Margins.Right
            Dim FixW = 0, percentW As New List(Of tDocuTbl)
            For Each dr As tDocuTbl In dc.Cols
                dr.UnderCollection = dc.CollectionType : dr.SetParentIndex = colIndex : dr.SetColumnIndex = dc.Cols.IndexOf(dr)
                If dr.IsPercentW Then
                    percentW.Add(dr)
                Else
                    dr.WidthOfCol = dr.Width
                    FixW += dr.Width
                End If
            Next
            If percentW.Count > 0 Then
                Dim PgW_PercW = pgW - FixW
                For Each dr As tDocuTbl In percentW
                    dr.WidthOfCol = CInt(PgW_PercW * (dr.Width / 100))
                Next
            End If
        End If
        ' Line rows skip Normalize, since LineScrutiny has already fixed them as single cells.
        If dc.Line = False Then dc.Normalize()
    End Sub

    ''' <summary>
    ''' The copy is made with the template's own GetNew, so it is bound to the template's owner and
    ''' settings rather than to this table.
    ''' </summary>
    Public Sub ToRepeat(cText As String, docuTable As tDocuTbl)
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = docuTable.GetNew(), c As tDocuTbl = cTable : c.CloneDeep(docuTable) : c.Text = cText
            c = Nothing
            pdRepeat.Add(cTable)
            OnToRepeat(cTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub
    Public Sub ToRepeat(docuTable As tDocuTbl)
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable, dText = docuTable.Text : c.CloneDeep(docuTable) : c.Text = dText
            c = Nothing
            pdRepeat.Add(cTable)
            OnToRepeat(cTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub
    Public Sub ToRepeat(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        ToCellBoderBase(docuTable, eList.Repeat, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist)
    End Sub
    Public Sub ToRepeat(cText As String)
        ToRepeat(cText, Nothing)
    End Sub
    ''' <summary>
    ''' Image rows are filled with Clone rather than CloneDeep. A location below 0 leaves the image
    ''' position as cloned. A width and height of 0 or more set the image size, so the defaults give
    ''' 0 by 0.
    ''' </summary>
    Public Sub ToRepeat(docuTable As tDocuTbl, img As Image, Optional location As Integer = 0, Optional w As Integer = 0, Optional h As Integer = 0)
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable, dText = docuTable.Text : c.Clone(docuTable) : c.Text = dText
            c.Image = img
            If Not (location < 0) Then c.ImageLocation = New Point(location, 0)
            If w >= 0 And h >= 0 Then c.ImageSize = New Size(w, h)
            c = Nothing
            pdRepeat.Add(cTable)
            OnToRepeat(cTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    ''' <summary>
    ''' The image file is set on the caller's template itself, so the template keeps it after the
    ''' call.
    ''' </summary>
    Public Sub ToRepeat(docuTable As tDocuTbl, imgFile As String, Optional location As Integer = 0, Optional w As Integer = 0, Optional h As Integer = 0)
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            docuTable.ImageFile = imgFile
            Dim c As Image = Nothing
            c = docuTable.Image
            ToRepeat(docuTable, c, location, w, h)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    ''' <summary>
    ''' Same index and width resolution as OnToRepeat; summary rows take no part in sums or blocks.
    ''' </summary>
    Protected Sub OnToSummary(dc As tDocuTbl)
        LineScrutiny(dc)
        Dim index = Me.pdSummary.IndexOf(dc) : dc.SetRowIndex = index
        If dc.Cols.Count > 0 Then

            Dim colIndex As Integer = Me.pdSummary.IndexOf(dc)
            Dim dcPgSetting As Printing.PageSettings = Me.PgSettings.PageSettings
            Dim pgW As Integer = dcPgSetting.PaperSize.Width - dcPgSetting.Margins.Left - dcPgSetting.Margins.Right
            Dim FixW = 0, percentW As New List(Of tDocuTbl)

            For Each dr As tDocuTbl In dc.Cols
                dr.UnderCollection = dc.CollectionType : dr.SetParentIndex = colIndex : dr.SetColumnIndex = dc.Cols.IndexOf(dr)
                If dr.IsPercentW Then
                    percentW.Add(dr)
                Else
                    dr.WidthOfCol = dr.Width
                    FixW += dr.Width
                End If
            Next
            If percentW.Count > 0 Then
                Dim PgW_PercW = pgW - FixW
                For Each dr As tDocuTbl In percentW
                    dr.WidthOfCol = CInt(PgW_PercW * (dr.Width / 100))
                Next
            End If
        End If
        If dc.Line = False Then dc.Normalize()

    End Sub
    Public Sub ToSummary(cText As String, docuTable As tDocuTbl)
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable : c.CloneDeep(docuTable) : c.Text = cText
            c = Nothing
            pdSummary.Add(cTable)
            OnToSummary(cTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub
    Public Sub ToSummary(cText As String)
        ToSummary(cText, Nothing)
    End Sub
    ''' <summary>
    ''' Keeps the template's own text, unlike the text overload, which replaces it.
    ''' </summary>
    Public Sub ToSummary(docuTable As tDocuTbl)
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable : c.CloneDeep(docuTable)
            c = Nothing
            pdSummary.Add(cTable)
            OnToSummary(cTable)
        Else
            MessageBox.Show("Use first the WinTableStart()")
        End If
    End Sub

    Public Sub ToSummary(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        ToCellBoderBase(docuTable, eList.Summary, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist)
    End Sub
    Public Sub ToBlankSummary()
        ToBlankBase(GetNew, eList.Summary, eCellBorder.None, 1, Nothing, Drawing2D.DashStyle.Solid, False, gLINE_HT, True)
    End Sub
    Public Sub ToBlankSummary(docuTable As tDocuTbl)
        ToBlankBase(docuTable, eList.Summary, eCellBorder.None, 1, Nothing, Drawing2D.DashStyle.Solid, False, gLINE_HT, True)
    End Sub
    Public Sub ToBlankSummary(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        ToBlankBase(docuTable, eList.Summary, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist, gLINE_HT, True)
    End Sub

    ''' <summary>
    ''' Hook for printed subtotal rows. The text is overwritten with "SUMPRINT" as a marker. Widths
    ''' are resolved as in the other hooks, and the row joins or opens a column block. No running
    ''' totals are taken, and UnderCollection is not set on its columns.
    ''' </summary>
    Protected Sub OnToSumPrint(dc As tDocuTbl)
        LineScrutiny(dc)
        Dim index = Me.pdDocuTable.IndexOf(dc) : dc.Text = "SUMPRINT" : dc.SetRowIndex = index
        If dc.Cols.Count > 0 Then
            Dim colIndex As Integer = Me.pdDocuTable.IndexOf(dc)
            Dim dcPgSetting As Printing.PageSettings = Me.PgSettings.PageSettings
            Dim pgW As Integer = dcPgSetting.PaperSize.Width - dcPgSetting.Margins.Left - dcPgSetting.Margins.Right
            Dim FixW = 0, percentW As New List(Of tDocuTbl)
            For Each dr As tDocuTbl In dc.Cols
                dr.SetParentIndex = colIndex : dr.SetColumnIndex = dc.Cols.IndexOf(dr)
                If dr.IsPercentW Then
                    percentW.Add(dr)
                Else
                    dr.WidthOfCol = dr.Width
                    FixW += dr.Width
                End If
            Next
            If percentW.Count > 0 Then
                Dim PgW_PercW = pgW - FixW
                For Each dr As tDocuTbl In percentW
                    dr.WidthOfCol = CInt(PgW_PercW * (dr.Width / 100))
                Next
            End If
            If isColumnBlockChanged(dc) Then
                oColumnBlockLst = New ColumnBlockInfo(dc, pdDocuTable)
                ColumnBlocks_v.Add(oColumnBlockLst)
            Else
                If isColumnBlockSame(dc) Then
                    If oColumnBlockLst IsNot Nothing Then oColumnBlockLst.Update(dc, pdDocuTable)
                End If
            End If
        End If
        If dc.Line = False Then dc.Normalize()
    End Sub

    ''' <summary>
    ''' Reads the running total that OnToTable stored for one cell. It returns 0 when the document
    ''' is closed, the indexes are beyond the end, or the cell is not a numeric sum column.
    ''' </summary>
    Public Function GetSumAmount(RowIndex As Integer, ColumnIndex As Integer) As Decimal
        Dim ResultSum As Decimal = 0.0

        If IsDocuStart Then
            If RowIndex <= pdDocuTable.Count - 1 Then
                Dim tempDoc As tDocuTbl = pdDocuTable(RowIndex)
                If Nothing IsNot tempDoc Then
                    If ColumnIndex <= tempDoc.Cols.Count - 1 Then
                        Dim tempColDoc As tDocuTbl = tempDoc.Cols(ColumnIndex)
                        If Nothing IsNot tempColDoc Then
                            If tempColDoc.IsSum = True And tempColDoc.IsSumText = False Then
                                ResultSum = tempColDoc.Sum.SumTotal
                            End If

                        End If
                    End If
                End If
            End If
        End If
        Return ResultSum
    End Function

    ''' <summary>
    ''' Turns a columned master-sum template into a subtotal row. Any other template is ignored. Sum
    ''' and sum-text columns show their Sum text, numeric sum columns grow by Sum.Width, and other
    ''' columns are blanked. Every column left of the first numeric sum column then gives its width
    ''' to the sum-text column, so the label spans that area.
    ''' </summary>
    Private Sub ToSumPrintBase(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        If IsDocuStart Then
            If Nothing IsNot docuTable Then
                If docuTable.IsForColumn = True And docuTable.IsMasterSum = True Then
                    If cellBorder <> eCellBorder.None Then
                        If cellBorderThick < 1 Then cellBorderThick = 1
                        If cellBorderThick > 3 Then cellBorderThick = 3
                    End If

                    Dim docuTable2 As tDocuTbl = GetNew(), sThis As tDocuTbl = docuTable2 : sThis.CloneDeep(docuTable)

                    If sThis.Cols.Count > 0 Then
                        ' Tracing widths [100, 80, 60, 90] with column 1 as sum text and column 3
                        ' as a sum: column 1 grows to 80 + 100 + 60 = 240, and columns 0 and 2
                        ' become 0. Column 3 keeps 90 plus its Sum.Width. Any repeated merge pass
                        ' adds only zeros.
                        Dim SumTextIndex = -1, SumIndex = -1
                        For Each r As tDocuTbl In docuTable2.Cols
                            SumTextIndex = If(r.IsSumText, docuTable2.Cols.IndexOf(r), SumTextIndex)
                            If SumTextIndex > -1 Then
                                SumIndex = If(r.IsSum And r.IsSumText = False And SumIndex = -1, docuTable2.Cols.IndexOf(r), SumIndex)
                            End If
                            If r.IsSum And r.Sum IsNot Nothing Then
                                r.Text = r.Sum.Text
                                If r.IsSumText = False Then
                                    r.Width += r.Sum.Width
                                End If
                                r.SumRemover()
                            ElseIf r.IsSumText And r.Sum IsNot Nothing Then
                                r.Text = r.Sum.Text
                                r.SumRemover()
                            Else
                                r.Text = ""
                            End If

                            If SumTextIndex > -1 And SumIndex > -1 Then
                                If SumIndex > SumTextIndex Then
                                    For i = 0 To SumIndex - 1
                                        If SumTextIndex <> i Then
                                            With docuTable2.Cols(SumTextIndex)
                                                .Width += docuTable2.Cols(i).Width
                                            End With
                                            docuTable2.Cols(i).Width = 0
                                        End If
                                    Next
                                End If
                            End If

                            If cellBorder <> eCellBorder.None Then
                                If bSkipExist = True Then
                                    If r.CellBorder = eCellBorder.None Then
                                        r.CellBorder = cellBorder
                                        If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then r.CellBorderColo = cellBorderColo
                                        r.CellBorderThik = cellBorderThick
                                        r.CellBorderLineStyl = cellBorderDashStyle
                                    End If
                                Else
                                    r.CellBorder = cellBorder
                                    If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then r.CellBorderColo = cellBorderColo
                                    r.CellBorderThik = cellBorderThick
                                    r.CellBorderLineStyl = cellBorderDashStyle
                                End If
                            End If
                        Next
                        ' The master-sum mark is removed from the copy, so OnToSumPrint and later
                        ' checks do not treat the subtotal row as a new sum row.
                        sThis.IsMasterSumRemover()
                    End If
                    sThis = Nothing
                    pdDocuTable.Add(docuTable2)
                    OnToSumPrint(docuTable2)
                End If
            End If
        End If
    End Sub

    Public Sub ToSumPrint(docuTable As tDocuTbl)
        ToSumPrintBase(docuTable, eCellBorder.None)
    End Sub
    Public Sub ToSumPrint(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        ToSumPrintBase(docuTable, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist)
    End Sub

    ''' <summary>
    ''' Hook for master rows. It sets indexes and widths and registers the row in column blocks. For
    ''' each sum column it also appends a marker to the row text and carries the running total. Each
    ''' sum column adds the row to SumRows once and opens or extends a sum block.
    ''' </summary>
    Protected Sub OnToTable(dc As tDocuTbl)
        LineScrutiny(dc)
        Dim index = Me.pdDocuTable.IndexOf(dc)
        dc.SetRowIndex = index
        If dc.Cols.Count > 0 Then
            Dim colIndex As Integer = Me.pdDocuTable.IndexOf(dc)
            Dim dcPgSetting As Printing.PageSettings = Me.PgSettings.PageSettings
            Dim pgW As Integer = dcPgSetting.PaperSize.Width - dcPgSetting.Margins.Left - dcPgSetting.Margins.Right
            Dim FixW = 0, percentW As New List(Of tDocuTbl)
            For Each dr As tDocuTbl In dc.Cols
                dr.UnderCollection = dc.CollectionType : dr.SetParentIndex = colIndex : dr.SetColumnIndex = dc.Cols.IndexOf(dr)
                If dr.IsPercentW Then
                    percentW.Add(dr)
                Else
                    dr.WidthOfCol = dr.Width
                    FixW += dr.Width
                End If
                If dr.IsSum Then
                    'Sum Calculation
                    dc.Text = dc.Text & If(dc.Text.Contains("SUM"), "", "SUM") & "." & If(dr.IsSumText, "T", "") & dr.ColumnIndex.ToString
                    If dr.Sum IsNot Nothing Then
                        dr.Sum.SetParentIndex = dr.ParentIndex : dr.Sum.SetColumnIndex = dr.ColumnIndex
                    End If
                    Dim cSum As Decimal = 0.0
                    If dr.IsSumText = False Then
                        ' A running total is seeded from the same column of the previous row, but
                        ' only when that row has the same column count and Name. Any other
                        ' previous row seeds 0. For row 0 the seed is the column's own SumTotal.
                        ' The seed is passed to StoreSumTotal.
                        If dr.ParentIndex - 1 >= 0 Then
                            If pdDocuTable(dr.ParentIndex - 1).Cols.Count = pdDocuTable(dr.ParentIndex).Cols.Count And pdDocuTable(dr.ParentIndex - 1).Name = pdDocuTable(dr.ParentIndex).Name Then
                                If pdDocuTable(dr.ParentIndex - 1).Cols(dr.ColumnIndex).IsSum = True Then
                                    cSum = pdDocuTable(dr.ParentIndex - 1).Cols(dr.ColumnIndex).Sum.SumTotal
                                    ' SumRowIndexFirst is fixed at the first participating row,
                                    ' and SumRowIndexLast moves to the latest row, never below the
                                    ' first.
                                    SumRowIndexFirst_v = CInt(IIf(SumRowIndexFirst = -1, dr.ParentIndex - 1, SumRowIndexFirst))
                                    SumRowIndexLast_v = Math.Max(SumRowIndexFirst, dr.ParentIndex)
                                End If
                            Else
                                cSum = 0.0
                            End If
                        Else
                            If pdDocuTable(dr.ParentIndex).Cols(dr.ColumnIndex).IsSum = True Then
                                cSum = pdDocuTable(dr.ParentIndex).Cols(dr.ColumnIndex).Sum.SumTotal
                                SumRowIndexFirst_v = CInt(IIf(SumRowIndexFirst = -1, dr.ParentIndex, SumRowIndexFirst))
                                SumRowIndexLast_v = Math.Max(SumRowIndexFirst, dr.ParentIndex)
                            End If
                        End If
                        dr.Sum.StoreSumTotal(cSum)
                    End If
                    ' These checks run once for each sum column. The Contains tests keep a row
                    ' with several sum columns from being listed or added to the latest block more
                    ' than once.
                    If Not SumRows.Contains(dc) Then SumRows_v.Add(dc)
                    If isSumBlockChanged(dc) Then
                        oSumBlockLst = New ColumnBlockInfo(dc, pdDocuTable)
                        SumBlocks_v.Add(oSumBlockLst)
                    Else
                        If isSumBlockSame(dc) Then
                            If oSumBlockLst IsNot Nothing Then
                                If Not SumBlocks(SumBlocks.Count - 1).Rows.Contains(dc) Then oSumBlockLst.Update(dc, pdDocuTable)
                            End If
                        End If
                    End If
                    'SumCalculation End
                End If
            Next
            ' Percent widths are resolved only after the loop, because FixW must hold the total of
            ' every fixed column.
            If percentW.Count > 0 Then
                Dim PgW_PercW = pgW - FixW
                For Each dr As tDocuTbl In percentW
                    dr.WidthOfCol = CInt(PgW_PercW * (dr.Width / 100))
                Next
            End If

            If isColumnBlockChanged(dc) Then
                oColumnBlockLst = New ColumnBlockInfo(dc, pdDocuTable)
                ColumnBlocks_v.Add(oColumnBlockLst)
            Else
                If isColumnBlockSame(dc) Then
                    If oColumnBlockLst IsNot Nothing Then oColumnBlockLst.Update(dc, pdDocuTable)
                End If
            End If
        End If
        If dc.Line = False Then dc.Normalize()
    End Sub
    ''' <summary>
    ''' Back alignment : Print the docuTable and store
    ''' </summary>
    ''' <param name="cText"></param>
    ''' <param name="textAlign"></param>
    ''' <remarks></remarks>
    Public Sub ToTable(cText As String, Optional textAlign As eHoriAlign = eHoriAlign.Left)
        ' Delegates with no template, so the row is a blank template carrying only this text and
        ' alignment.
        ToTable(cText, Nothing, textAlign)
    End Sub

    ''' <summary>
    ''' Back alignment : Print the docuTable and store
    ''' </summary>
    ''' <param name="cText"></param>
    ''' <param name="docuTable"></param>
    ''' <param name="textAlign"></param>
    ''' <remarks></remarks>
    Public Sub ToTable(cText As String, docuTable As tDocuTbl, Optional textAlign As eHoriAlign = eHoriAlign.Left)
        ' The alignment passed here replaces the template's own.
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable : c.CloneDeep(docuTable) : c.Text = cText : c.Align = textAlign
            c = Nothing
            pdDocuTable.Add(cTable)
            OnToTable(cTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub
    ''' <summary>
    ''' A missing template becomes a blank row before the open-document check. A line spacing of 0
    ''' or less is stored as 0. The added copy is returned so the caller can still adjust it.
    ''' </summary>
    Public Function ToTable(docuTable As tDocuTbl, Optional LineSpcBefore As Integer = 0) As tDocuTbl
        If docuTable Is Nothing Then docuTable = GetNew()
        If IsDocuStart Then
            If Nothing IsNot docuTable Then
                Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable, dText = docuTable.Text : c.CloneDeep(docuTable) : c.Text = dText
                If LineSpcBefore > 0 Then c.LineSpaceBefore = LineSpcBefore Else c.LineSpaceBefore = 0
                c = Nothing
                pdDocuTable.Add(cTable)
                OnToTable(cTable)
                Return cTable
            Else
                Return docuTable
            End If
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If
    End Function
    Public Sub ToTable(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        ToCellBoderBase(docuTable, eList.Master, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist)
    End Sub
    Public Function ToTable(docuTable As tDocuTbl, img As Image, Optional location As Integer = 0, Optional w As Integer = 0, Optional h As Integer = 0) As tDocuTbl
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable, dText = docuTable.Text : c.Clone(docuTable) : c.Text = dText
            c.Image = img
            If Not (location < 0) Then c.ImageLocation = New Point(location, 0)
            If w >= 0 And h >= 0 Then c.ImageSize = New Size(w, h)
            c = Nothing
            pdDocuTable.Add(cTable)
            OnToTable(cTable)
            Return cTable
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The eHoriAlign overload sets image alignment instead of a pixel position. Width and height
    ''' default to 0, which gives an image size of 0 by 0.
    ''' </summary>
    Public Function ToTable(docuTable As tDocuTbl, img As Image, location As eHoriAlign, Optional w As Integer = Nothing, Optional h As Integer = Nothing) As tDocuTbl
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            Dim cTable As tDocuTbl = GetNew(), c As tDocuTbl = cTable, dText = docuTable.Text : c.Clone(docuTable) : c.Text = dText
            c.Image = img : c.AlignImage = location
            If w >= 0 And h >= 0 Then c.ImageSize = New Size(w, h)
            c = Nothing
            pdDocuTable.Add(cTable)
            OnToTable(cTable)
            Return cTable
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The image file is set on the caller's template before the image is read from it and passed
    ''' to the Image overload.
    ''' </summary>
    Public Sub ToTable(docuTable As tDocuTbl, imgFile As String, Optional location As Integer = 0, Optional w As Integer = Nothing, Optional h As Integer = Nothing)
        If IsDocuStart Then
            If Nothing Is docuTable Then docuTable = GetNew()
            docuTable.ImageFile = imgFile
            Dim c As Image = Nothing
            c = docuTable.Image : ToTable(docuTable, c, location, w, h)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub
    ''' <summary>
    ''' The same content goes into two separate copies, one in the master list and one in the repeat
    ''' list, each run through its own hook.
    ''' </summary>
    Public Sub ToTableRepeat(cText As String)
        ToTable(cText, eHoriAlign.Left)
        ToRepeat(cText)
    End Sub
    Public Sub ToTableRepeat(cText As String, docuTable As tDocuTbl)
        ToTable(cText, docuTable, eHoriAlign.Left)
        ToRepeat(cText, docuTable)
    End Sub
    Public Sub ToTableRepeat(docuTable As tDocuTbl)
        ToTable(docuTable, 0)
        ToRepeat(docuTable)
    End Sub
    Public Sub ToTableRepeat(docuTable As tDocuTbl, cellBorder As eCellBorder, Optional cellBorderThick As Integer = 1, Optional cellBorderColo As Color = Nothing, Optional cellBorderDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional bSkipExist As Boolean = False)
        ToTable(docuTable, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist)
        ToRepeat(docuTable, cellBorder, cellBorderThick, cellBorderColo, cellBorderDashStyle, bSkipExist)
    End Sub
    Public Sub ToTableRepeat(docuTable As tDocuTbl, img As Image, Optional location As Integer = 0, Optional w As Integer = Nothing, Optional h As Integer = Nothing)
        ToTable(docuTable, img, location, w, h)
        ToRepeat(docuTable, img, location, w, h)
    End Sub
    Public Sub ToTableRepeat(docuTable As tDocuTbl, imgFile As String, Optional location As Integer = 0, Optional w As Integer = Nothing, Optional h As Integer = Nothing)
        ToTable(docuTable, imgFile, location, w, h)
        ToRepeat(docuTable, imgFile, location, w, h)
    End Sub
    Friend ReadOnly Property IsPresentVL As Boolean
        Get
            Return pdVLines.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Links the vertical lines to the current last master row. Each call replaces any earlier
    ''' link. Nothing happens when the master list is empty.
    ''' </summary>
    Public Sub VerticalLinesLink(Optional mode As LVLinkTag = LVLinkTag.Blank)
        Dim dcCurrent As tDocuTbl = GetCurrentRow()
        If dcCurrent Is Nothing Then Exit Sub
        oLinkToVL = GetNew() : With oLinkToVL : .Cols.Add(dcCurrent) : .TagLVLnk = mode : End With
    End Sub

    ''' <summary>
    ''' Registers a vertical line. Missing, empty or transparent colours become DodgerBlue. The
    ''' Custom dash is forced to thickness 1 and drawn later as a double line. Lines are named
    ''' LINE1, LINE2 and so on by position. A height of 0 later means the full margin height.
    ''' </summary>
    Public Sub VerticalLines(x As Integer, height As Integer, Optional y As Integer = 0, Optional page As String = "", Optional nThick As Integer = 1, Optional colo As Color = Nothing, Optional dashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid,
                             Optional SkipAutoSum As Boolean = True, Optional SkipSummary As Boolean = True)
        Dim vLine As New tVerticalLine : With vLine : .x = x : .y = y : .height = height : .thick = nThick
            If colo = Nothing Or colo = Color.Empty Or colo = Color.Transparent Then .color = Color.DodgerBlue Else .color = colo
            .pg = page : .DashType = dashStyle
            If .DashType = Drawing2D.DashStyle.Custom And Not .thick = 1 Then .thick = 1
            .SkipAutoRuntot = SkipAutoSum : .SkipSummary = SkipSummary
        End With
        pdVLines.Add(vLine) : vLine.SetName = "LINE" & (pdVLines.IndexOf(vLine) + 1).ToString
    End Sub
    ''' <summary>
    ''' Runs for each printed page. When a link exists, it first moves the lines to follow the
    ''' linked row's current position and columns, and may add lines. It then draws every line that
    ''' is valid for this page.
    ''' </summary>
    Friend Sub PrintVlines(e As PrintPageEventArgs, pgCount As Integer, nReadIndexLast As Integer)
        If pdVLines.Count > 0 Then
            If Not oLinkToVL Is Nothing Then

                Dim dDocuLast As tDocuTbl = Nothing
                If nReadIndexLast <= pdDocuTable.Count - 1 Then dDocuLast = pdDocuTable(nReadIndexLast)
                For Each dcLV As tDocuTbl In oLinkToVL.Cols
                    With oLinkToVL
                        Dim nVLTag = .TagLVLnk
                        Dim nVLCount = Me.pdVLines.Count
                        For Each vLine As tVerticalLine In Me.pdVLines
                            Dim index = 0
                            With vLine
                                If oLinkToVL.Cols.IndexOf(dcLV) = 0 Then
                                    ' Lines start 4 pixels above the linked row. On pages after
                                    ' the first they drop by one line height when page 1 skips
                                    ' automatic page numbering.
                                    .y = dcLV.Ydynamic - 4
                                    If pgCount <> 1 Then
                                        If Me.PgSettings.AutoPgNo.SkipPage1 Then .y += gLINE_HT
                                    End If
                                End If
                                Select Case nVLTag
                                    Case LVLinkTag.Blank
                                    Case LVLinkTag.Top, LVLinkTag.TopAll
                                        If oLinkToVL.Cols(0).Cols.Count > 0 Then
                                            For Each d0 As tDocuTbl In oLinkToVL.Cols(0).Cols
                                                ' Line k takes the x of column k in the linked row;
                                                ' lines beyond the row's column count keep their x.
                                                If oLinkToVL.Cols(0).Cols.IndexOf(d0) = pdVLines.IndexOf(vLine) Then .x = d0.X
                                            Next
                                        End If
                                    Case LVLinkTag.TopBottom, LVLinkTag.TopBottomAll
                                        If oLinkToVL.Cols.IndexOf(dcLV) = 1 Then
                                            If Not dDocuLast Is Nothing Then
                                                .height = getMaxLineHeight(e, .y)
                                            Else
                                                .height = dcLV.Ydynamic
                                            End If
                                        End If
                                        If oLinkToVL.Cols(0).Cols.Count > 0 Then
                                            For Each d0 As tDocuTbl In oLinkToVL.Cols(0).Cols
                                                If oLinkToVL.Cols(0).Cols.IndexOf(d0) = pdVLines.IndexOf(vLine) Then .x = d0.X
                                            Next
                                        End If
                                End Select
                            End With
                        Next
                        ' Example: 3 lines and a linked row with 5 columns give newVL 2. The loop
                        ' from 0 to 2 adds three lines: at the X of columns 3 and 4, and at the
                        ' right margin. They copy y, colour and dash from the first line. They
                        ' stay in pdVLines, so later pages do not add them again.
                        If nVLTag = LVLinkTag.TopBottomAll Or nVLTag = LVLinkTag.TopAll Then
                            If oLinkToVL.Cols(0).Cols.Count > nVLCount Then
                                Dim newVL = oLinkToVL.Cols(0).Cols.Count - nVLCount
                                For i As Integer = 0 To newVL
                                    Dim vLine As New tVerticalLine() : With vLine
                                        If i = newVL Then .x = e.MarginBounds.Right Else .x = oLinkToVL.Cols(0).Cols(nVLCount + i).X
                                        .y = pdVLines(0).y : .height = 0 : .color = pdVLines(0).color : .DashType = pdVLines(0).DashType
                                    End With
                                    pdVLines.Add(vLine)
                                Next
                            End If
                        End If
                    End With
                Next
            End If
            For Each vTb As tVerticalLine In pdVLines
                DrawVLineFree(e, vTb, pgCount)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Skips lines not valid for this page. The stored x and y are clamped into the margins. A
    ''' height of 0 becomes the full margin height, and heights past the bottom are cut to fit.
    ''' Lines stop above the auto-sum area on pages with more to follow and above the summary on the
    ''' last page, when the line's skip flags allow it.
    ''' </summary>
    Private Sub DrawVLineFree(e As PrintPageEventArgs, c As tVerticalLine, pgCount As Integer)
        If Not c Is Nothing Then
            If Not c.IsValidForPage(pgCount) Then Exit Sub
            Using dcPen As New Pen(c.color, c.thick)
                dcPen.DashStyle = c.DashType
                Dim height As Integer = c.height
                If c.height = 0 Then height = e.MarginBounds.Height
                If c.x < e.MarginBounds.Left Then c.x = e.MarginBounds.Left
                If c.y < e.MarginBounds.Top Then c.y = e.MarginBounds.Top
                If height > e.MarginBounds.Bottom - c.y Then height = getMaxLineHeight(e, c.y)
                ' A gap outside 2..3 is stored as 2; it separates the two strokes of a Custom
                ' line.
                If c.customGap < 2 Or c.customGap > 3 Then c.customGap = 2
                If SumRows.Count > 0 Then
                    If e.HasMorePages And c.SkipAutoRuntot Then
                        If height > pdPRINTER.AutoSumTopUsed - c.y Then
                            ' Example: margin Top 50 and Height 1000, y 200, AutoSumTopUsed 900.
                            ' The maximum 850 minus (1000 - 900 + 14) gives 736, so the line ends
                            ' at y 936.
                            height = getMaxLineHeight(e, c.y) : height -= (e.MarginBounds.Height - pdPRINTER.AutoSumTopUsed + 10 + 4)
                        End If
                    End If
                End If
                If pdSummary.Count > 0 Then
                    If Not e.HasMorePages And c.SkipSummary Then
                        If height > pdPRINTER.SummaryTopUsed - c.y Then
                            height = getMaxLineHeight(e, c.y) : height -= (e.MarginBounds.Height - pdPRINTER.SummaryTopUsed + 4 + 4)
                        End If
                    End If
                End If
                e.Graphics.DrawLine(dcPen, c.x, c.y, c.x, c.y + height)
                If c.DashType = Drawing2D.DashStyle.Custom Then e.Graphics.DrawLine(dcPen, c.x + c.customGap, c.y, c.x + c.customGap, c.y + height)
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Distance from y down to the bottom margin. For example, Bottom 1050 and y 200 give 850.
    ''' </summary>
    Private Function getMaxLineHeight(e As PrintPageEventArgs, y As Integer) As Integer
        Return (e.MarginBounds.Bottom - e.MarginBounds.Top) - (y - e.MarginBounds.Top)
    End Function
    ''' <summary>
    ''' Closes the document and returns True only when no document was open. With an export flag it
    ''' exports and returns at once, leaving the document open. Otherwise it stops the indicator,
    ''' prints through PrintWinTable, clears the printer and marks the document closed.
    ''' </summary>
    Public Function TableStop() As Boolean
        Dim nFailure As Boolean = False
        If IsDocuStart Then
            ' Lists are trimmed and the row count is fixed before export or printing reads them.
            pdDocuTable.TrimExcess() : pdRepeat.TrimExcess() : pdSummary.TrimExcess()
            RowCount_v = pdDocuTable.Count
            If Excel Then ToExcel() : Return nFailure
            If Word Then ToWord() : Return nFailure

            pdPRINTER = New PrintWinTable(PgSettings)
            If WaitWind = eWaitWindType.WaitWind Then
                ZENVAREX.WaitWind.Stop(Nothing) : oLIB.Systems.ActivateLastScreen()
            ElseIf WaitWind = eWaitWindType.WaitThermo Then
                WaitThermo.Stop(Nothing) : oLIB.Systems.ActivateLastScreen()
            End If
            pdPRINTER.WinTableInit(pdDocuTable, Me, pdRepeat, pdSummary, False)
            pdPRINTER = Nothing : IsDocuStart_v = False
        Else
            nFailure = True
        End If
        Return nFailure
    End Function

    Public Shared ReadOnly Property PageCountLast As Integer
        Get
            Return PageCountLast_v
        End Get
    End Property

    Public ReadOnly Property PgSettings As tPgSettings
        Get
            Return PgSettings_v
        End Get
    End Property

    Public Property BottomAlign As Boolean
        Get
            Return BottomAlign_v
        End Get
        Set(value As Boolean)
            BottomAlign_v = value
        End Set
    End Property

    Public Property CellBorderAssignH As Boolean
        Get
            Return CellBorderAssignH_v
        End Get
        Set(value As Boolean)
            CellBorderAssignH_v = value
        End Set
    End Property

    Public Property ShowPageBreak As Boolean
        Get
            Return ShowPageBreak_v
        End Get
        Set(value As Boolean)
            ShowPageBreak_v = value
        End Set
    End Property

    Public Function GetCurrentRowIndex() As Integer
        If pdDocuTable.Count > 0 Then Return pdDocuTable.Count - 1
        Return -1
    End Function
    Public Function GetCurrentRow() As tDocuTbl
        If pdDocuTable.Count > 0 Then
            Dim index As Integer = pdDocuTable.Count - 1
            Return pdDocuTable(index)
        Else
            Return Nothing
        End If
    End Function

    Public ReadOnly Property RowCount As Integer
        Get
            Return RowCount_v
        End Get
    End Property

    Public Function GetRow(index As Integer) As tDocuTbl
        If index > -1 Then
            If pdDocuTable.Count - 1 >= index Then Return pdDocuTable(index) Else Return Nothing
        Else
            Return Nothing
        End If
    End Function

    '-----------------------------------------------------WATER MARK
    Public Property SetWaterMark As String
        Get
            Return Me.WaterMark.Text
        End Get
        Set(ByVal value As String)
            ' Writes the text field of the current WaterMark object; assigning a new WaterMark
            ' afterwards replaces it, text included.
            Me.WaterMark.Text_v = value
        End Set
    End Property
    Public Property WaterMark As tWaterMarkWintable
        Get
            Return WaterMark_v
        End Get
        Set(ByVal value As tWaterMarkWintable)
            WaterMark_v = value
        End Set
    End Property
    '-----------------------------------------------------WATER MARK

    Public ReadOnly Property Scale1 As Single
        Get
            ' Pixel width of one character cell, used by the Line overloads to convert between
            ' cell counts and pixels.
            Return 8.625F
        End Get
    End Property
    ''' <summary>
    ''' On landscape paper width and height swap. A 850 by 1100 sheet with 100-pixel margins gives a
    ''' height of 900 in portrait and 650 in landscape.
    ''' </summary>
    Public ReadOnly Property PgHeight As Integer
        Get
            Dim dcPgSetting As Printing.PageSettings = Me.PgSettings.PageSettings
            If Not dcPgSetting.Landscape Then Return dcPgSetting.PaperSize.Height - dcPgSetting.Margins.Top - dcPgSetting.Margins.Bottom
            Return dcPgSetting.PaperSize.Width - dcPgSetting.Margins.Left - dcPgSetting.Margins.Right
        End Get
    End Property
    Public ReadOnly Property PgWidth As Integer
        Get
            Dim dcPgSetting As Printing.PageSettings = Me.PgSettings.PageSettings
            If Not dcPgSetting.Landscape Then Return dcPgSetting.PaperSize.Width - dcPgSetting.Margins.Left - dcPgSetting.Margins.Right
            Return dcPgSetting.PaperSize.Height - dcPgSetting.Margins.Top - dcPgSetting.Margins.Bottom
        End Get
    End Property
    Public Property Print As Boolean
        Get
            Return Print_v
        End Get
        Set(value As Boolean)
            Print_v = value
        End Set
    End Property
    Public Property PreviewCool As Boolean
        Get
            Return PreviewCool_v
        End Get
        Set(value As Boolean)
            PreviewCool_v = value
        End Set
    End Property

    ''' <summary>
    ''' A new Font is created on each read; callers own the instance.
    ''' </summary>
    Public ReadOnly Property FontDefault As Font
        Get
            Return New Font("Arial", 9.0F, FontStyle.Regular)
        End Get
    End Property
    ''' <summary>
    ''' Live read-only view of the master rows, a new wrapper on each read.
    ''' </summary>
    Public ReadOnly Property Collections As ReadOnlyCollection(Of tDocuTbl)
        Get
            Return New ReadOnlyCollection(Of tDocuTbl)(pdDocuTable)
        End Get
    End Property
    Public ReadOnly Property SummaryRows As ReadOnlyCollection(Of tDocuTbl)
        Get
            Return New ReadOnlyCollection(Of tDocuTbl)(pdSummary)
        End Get
    End Property
    Public Property PrintAtMorePage As Boolean
        Get
            Return PrintWhereMorePage_v
        End Get
        Set(value As Boolean)
            PrintWhereMorePage_v = value
        End Set
    End Property
    Public Property PreviewAtMorePage As Boolean
        Get
            Return PreviewWhereMorePage_v
        End Get
        Set(value As Boolean)
            PreviewWhereMorePage_v = value
        End Set
    End Property

    Public Property DisplayLineNo As Boolean
        Get
            Return DisplayLineNo_v
        End Get
        Set(value As Boolean)
            DisplayLineNo_v = value
        End Set
    End Property
    Public Property DisplayRectangles As Boolean
        Get
            Return DisplayRectangles_v
        End Get
        Set(value As Boolean)
            DisplayRectangles_v = value
        End Set
    End Property
    Public Property DisplaySettingsTop As Boolean
        Get
            Return DisplaySettingsTop_v
        End Get
        Set(value As Boolean)
            DisplaySettingsTop_v = value
        End Set
    End Property
    Public Property DisplayToBlank As Boolean
        Get
            Return DisplayToBlank_v
        End Get
        Set(value As Boolean)
            DisplayToBlank_v = value
        End Set
    End Property
    Public Property DisplayPixelRuler As Boolean
        Get
            Return DisplayPixelRuler_v
        End Get
        Set(value As Boolean)
            DisplayPixelRuler_v = value
        End Set
    End Property
    Public Property DisplayHelperDialog As Boolean
        Get
            Return DisplayHelperDialog_v
        End Get
        Set(value As Boolean)
            ' Setting True opens the helper dialog at once; setting False only clears the flag.
            DisplayHelperDialog_v = value
            If value Then onDisplayDialog()
        End Set
    End Property
    ''' <summary>
    ''' Pauses the progress indicator so the modal dialog is usable. The display flags are copied
    ''' in, and read back only on OK. The same indicator is then restarted.
    ''' </summary>
    Private Sub onDisplayDialog()
        If WaitWind = eWaitWindType.WaitWind Then
            ZENVAREX.WaitWind.Stop(Nothing)
        ElseIf WaitWind = eWaitWindType.WaitThermo Then
            WaitThermo.Stop(Nothing)
            WaitThermo.UpdateTitle = "Preparing WinTable ..."
        End If
        If DisplayHelperDialog_v Then
            With New fWinTableDisplayHelper()
                .chkDisplayLineNo.Checked = DisplayLineNo
                .chkDisplayRectangles.Checked = DisplayRectangles
                .chkDisplaySettingsTop.Checked = DisplaySettingsTop
                .chkDisplayToBlank.Checked = DisplayToBlank
                .chkDisplayPixelRuler.Checked = DisplayPixelRuler
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    DisplayLineNo = .chkDisplayLineNo.Checked
                    DisplayRectangles = .chkDisplayRectangles.Checked
                    DisplaySettingsTop = .chkDisplaySettingsTop.Checked
                    DisplayToBlank = .chkDisplayToBlank.Checked
                    DisplayPixelRuler = .chkDisplayPixelRuler.Checked
                End If
                .Dispose()
            End With
        End If
        If WaitWind = eWaitWindType.WaitWind Then
            ZENVAREX.WaitWind.Start()
        ElseIf WaitWind = eWaitWindType.WaitThermo Then
            WaitThermo.Start() : WaitThermo.UpdateTitle = "Preparing WinTable ..."
        End If
    End Sub
    Friend Property MyPrintController As Printing.PrintController
        Get
            Return MyPrintController_v
        End Get
        Set(value As Printing.PrintController)
            MyPrintController_v = value
        End Set
    End Property

    Friend ReadOnly Property MyPdPRINTER As PrintWinTable
        Get
            Return pdPRINTER
        End Get
    End Property
    ''' <summary>
    ''' Adds a blank master row flagged to start a new page. It skips the open-document check that
    ''' the To… methods make.
    ''' </summary>
    Public Sub PageBreak()
        Dim pageBreakTable As tDocuTbl = GetNew() : pageBreakTable.NextPage = True
        pdDocuTable.Add(pageBreakTable) : OnToTable(pageBreakTable)
    End Sub

    ''' <summary>
    ''' The copy runs through OnToTable with its columns, so sums and blocks are registered before
    ''' the columns and GTag are cleared. The row is flagged to carry to the next page.
    ''' </summary>
    Public Sub ToGroupFlow(docuTable As tDocuTbl)
        Dim nTbl As tDocuTbl = ToTable(docuTable, 0)
        nTbl.CarryNextPage = True : nTbl.GTag = "" : nTbl.Cols.Clear()
    End Sub

    ''' <summary>
    ''' Names the list a row is added to; blank rows also keep it in UnderCollection.
    ''' </summary>
    Friend Enum eList : Master : Repeat : Summary : End Enum

End Class
End Namespace
