' Prints one sale bill, a cash memo, for a single journal as a portrait WinTable report. Header
' figures come from the current rows of three binding sources, and a few queries against itemtran
' and journal run alongside. Layout is built from tDocuTbl cells: a row is a cell whose Cols hold
' child cells. The order is a centred title, four two-column header rows, a column-header row, one
' body row per item, then five summary rows. Rows print in the order they are handed to ToTable
' and ToSummary, and TableStop must come last.
Imports HisabSys
Namespace HisabGST.oReports
    Partial Public Class WIN
        ''' <summary>
        ''' journalID feeds only the SQL filters. The layout values come from the Current rows of
        ''' the three binding sources, plus the full row set of BsItemLedger's DataSource for the
        ''' item lines.
        ''' </summary>
        Public Function SaleBill21(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
            ' Starts as NA and is set to Success only after the report is built. An exception
            ' anywhere in between propagates to the caller, so the function only ever returns
            ' Success.
            Dim RsData As eRepoStatus = eRepoStatus.NA

            ' Page settings are built before the WinTable because its constructor takes them.
            ' Later changes to Setts are not shown to reach the table.
            Dim Setts As New Reports.tPgSettings()
            With Setts
                ' Paper is 450 wide by 800 high with 10-unit margins on every side. The cell
                ' widths used below are chosen against this paper width.
                .SetPaper(450, 800)
                .SetMargins(10, 10, 10, 10)
                ' Automatic page numbering is switched off. SkipPage1 and AdjustY are still set,
                ' but they only describe how numbering would behave if it were switched on.
                .AutoPgNo.SwithOn = False
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.AdjustY = 20
                .PageSettings.Landscape = False
                ' With this flag set, the preview window is closed once the user prints from it.
                .ClosePreviewAfterPrint = True
            End With
            ' All rows, summaries and the final TableStop go through this one WinTable. The With
            ' block below lets .GetNew, .ToTable and .Tools refer to it.
            Dim DO2 As New Reports.WinTable(Setts, WaitWindType:=Reports.WinTable.eWaitWindType.WaitWind)
            With DO2

                ' These defaults are what the header and gross line print when BsMaster is Nothing
                ' or empty: a zero gross and blank memo number, date and remarks.
                Dim gross As Decimal = 0
                Dim memoNo As String = ""
                Dim memoDate As String = ""
                Dim memoRemarks As String = ""
                ' Reads from BsMaster happen only when it exists and has rows, because Current
                ' would otherwise be unusable.
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        gross = CDec(BsMaster.Current("dr_amt"))
                        memoNo = CStr(BsMaster.Current("voucher_id"))
                        ' The journal date is cast with CDate and then formatted by the table's
                        ' own Tools.DateAny helper. A DBNull date here would throw instead of
                        ' falling back to blank.
                        memoDate = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                        memoRemarks = CStr(BsMaster.Current("journal_remarks"))
                    End If
                End If

                Dim InterState As Boolean = False
                Dim TotItems As Decimal = 0
                Dim TotAddOn As Decimal = 0
                Dim TotLess As Decimal = 0
                Dim TotRoundOff As Decimal = 0
                Dim customerName As String = ""
                Dim lrNo As String = ""
                Dim customerGSTN As String = ""
                Dim AddDescription As String = "Add"
                Dim LessDescription As String = "Less"
                Dim RouteName As String = ""
                Dim AdjDescription As String = "Adjustment"
                Dim CrAcGSTN As String = ""
                Dim TotAdj As Decimal = 0
                Dim totalItemCount As Integer = 0
                Dim totalMRP As Decimal = 0
                Dim totalED As Decimal = 0
                Dim totalFree As Decimal = 0
                Dim totalTradeDisc As Decimal = 0
                Dim totalIDisc As Decimal = 0
                Dim TotalDiscount As Decimal = 0
                Dim totalTax As Decimal = 0
                Dim totalTradeAmount As Decimal = 0
                Dim totalTaxableAmount As Decimal = 0
                Dim LRdate As Date = Now()
                Dim LRrate As Decimal = 0
                Dim LRremarks As String = ""
                ' BsItemLedger is dereferenced with no Nothing or Count check, unlike BsMaster and
                ' BsTran. The caller must supply it with a current row carrying CrAcGSTN,
                ' OtherState and RegNo.
                CrAcGSTN = BsItemLedger.Current("CrAcGSTN").ToString
                InterState = CBool(BsItemLedger.Current("OtherState"))
                customerGSTN = BsItemLedger.Current("RegNo").ToString
                ' Every BsTran-derived value keeps its default when BsTran is Nothing or empty.
                ' Those defaults are zero amounts, a blank customer and LR number, and the labels
                ' Add, Less and Adjustment.
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        ' GrossAmt becomes TotItems, which is what the bold Nett Amount summary
                        ' line prints. The Gross Amt. line instead shows the master's dr_amt.
                        TotItems = CDec(BsTran.Current("GrossAmt"))
                        TotAddOn = CDec(BsTran.Current("AddAmt"))
                        TotLess = CDec(BsTran.Current("LessAmt"))
                        TotAdj = CDec(BsTran.Current("AdjAmt"))
                        TotRoundOff = CDec(BsTran.Current("RoundOffAmt"))
                        ' Columns T1 and T11 supply the customer name for the "To" header cell and
                        ' the text for the fourth header row's right cell.
                        customerName = CStr(BsTran.Current("T1"))
                        lrNo = CStr(BsTran.Current("T11"))

                        ' This single aggregate runs once per bill. If the journal has no itemtran
                        ' rows, COUNT gives 0 but each SUM gives NULL, which the reads below take
                        ' as 0.
                        Dim sql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                        Using RD1 As System.Data.SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(sql)
                            If RD1.HasRows Then
                                While RD1.Read
                                    totalItemCount = CInt(RD1.Item("totCount"))
                                    totalMRP = CDec(If(IsDBNull(RD1.Item("totMRP")), 0, RD1.Item("totMRP")))
                                    totalTaxableAmount = CDec(If(IsDBNull(RD1.Item("totAmount")), 0, RD1.Item("totAmount")))
                                    totalTradeAmount = CDec(If(IsDBNull(RD1.Item("totTrade")), 0, RD1.Item("totTrade")))
                                    totalED = CDec(If(IsDBNull(RD1.Item("totED")), 0, RD1.Item("totED")))
                                    totalFree = CDec(If(IsDBNull(RD1.Item("totFree")), 0, RD1.Item("totFree")))
                                    totalTax = CDec(If(IsDBNull(RD1.Item("totTax")), 0, RD1.Item("totTax")))
                                End While
                            End If
                        End Using
                        totalIDisc = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                        totalTradeDisc = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                        TotalDiscount = totalIDisc + totalTradeDisc


                        ' The prefix is joined before trimming takes effect on the total. A
                        ' description of "Freight" gives "Add Freight", and a blank one gives "Add
                        ' " with the trailing space.
                        AddDescription = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        LessDescription = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        AdjDescription = BsTran.Current("AdjDescription").ToString.Trim
                        ' After the prefixing above, the length test is checked against the full
                        ' label including "Add " or "Less ".
                        AddDescription = CStr(IIf(AddDescription.Length > 0, AddDescription, "Add"))
                        LessDescription = CStr(IIf(LessDescription.Length > 0, LessDescription, "Less"))
                        ' AdjDescription has no prefix, so a blank or all-space value trims to
                        ' empty and is replaced by "Adjustment".
                        AdjDescription = CStr(IIf(AdjDescription.Length > 0, AdjDescription, "Adjustment"))
                        RouteName = CStr(BsItemLedger.Current("RouteName"))
                        If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                        Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" + BsMaster.Current("CrAccID").ToString + " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                            If dt.Rows.Count > 0 Then
                                LRdate = CDate(dt.Rows(0).Item("journal_dt").ToString())
                                LRrate = Val(dt.Rows(0).Item("dr_amt").ToString())
                                LRremarks = dt.Rows(0).Item("journal_remarks").ToString()
                            End If
                        End Using
                        End If
                    End If
                End If
                ' FD1 and FD3 are both regular weight at size 10, and FD2 is the bold variant. FD2
                ' marks the title, the company name and the Nett Amount line.
                Dim FD1 As System.Drawing.Font = ZENVAREX.Fonts.Siyam(10, FontStyle.Regular)
                Dim FD2 As System.Drawing.Font = ZENVAREX.Fonts.Siyam(10, FontStyle.Bold)
                Dim FD3 As System.Drawing.Font = ZENVAREX.Fonts.Siyam(10, FontStyle.Regular)

                ' GetNew supplies a fresh cell from the table. Here one standalone cell becomes
                ' the centred bold title row.
                Dim Dline As Reports.tDocuTbl = .GetNew()
                With Dline
                    .Text = "বিল / ক্যাশ মেমো"
                    .Font = FD2
                    .Align = eHoriAlign.Center
                End With
                ' ToTable appends a row to the report body. Body rows print in the order of these
                ' calls.
                .ToTable(Dline)
                ' Rline1 is an empty container row. Its Cols are filled below with a 240-wide
                ' company cell and a 195-wide memo cell, giving a two-column line.
                Dim Rline1 As Reports.tDocuTbl = .GetNew
                Dim Rline2 As Reports.tDocuTbl = .GetNew()
                With Rline2
                    .Text = BusinessData.Options.Company.Name
                    .Width = 240
                    .Font = FD2
                End With
                Dim Tline2 As Reports.tDocuTbl = .GetNew()
                With Tline2

                    .Text = "Memo : " & memoNo
                    .Width = 195
                    .Font = FD1
                End With
                ' Cells are added left to right, so the company name sits on the left and the memo
                ' number on the right.
                With Rline1
                    .Cols.Add(Rline2)
                    .Cols.Add(Tline2)
                End With

                ' The next three header rows follow the same pairing. Company address lines go on
                ' the left, and date, customer and LR number go on the right.
                .ToTable(Rline1)
                Dim Rline101 As Reports.tDocuTbl = .GetNew
                Dim Rline102 As Reports.tDocuTbl = .GetNew()
                With Rline102
                    .Text = BusinessData.Options.Company.Address1
                    .Width = 240
                    .Font = FD3
                End With
                Dim Tline102 As Reports.tDocuTbl = .GetNew()
                With Tline102
                    .Text = "Date : " & memoDate
                    .Width = 195
                    .Font = FD3
                End With
                With Rline101
                    .Cols.Add(Rline102)
                    .Cols.Add(Tline102)
                End With

                .ToTable(Rline101)
                Dim Rline201 As Reports.tDocuTbl = .GetNew
                Dim Rline202 As Reports.tDocuTbl = .GetNew()
                With Rline202
                    .Text = BusinessData.Options.Company.Address2
                    .Width = 240
                    .Font = FD3
                End With
                Dim Tline202 As Reports.tDocuTbl = .GetNew()
                With Tline202

                    .Text = "To " & customerName
                    .Width = 195
                    .Font = FD1
                End With
                With Rline201
                    .Cols.Add(Rline202)
                    .Cols.Add(Tline202)
                End With

                .ToTable(Rline201)
                Dim Rline301 As Reports.tDocuTbl = .GetNew
                Dim Rline302 As Reports.tDocuTbl = .GetNew()
                With Rline302
                    .Text = BusinessData.Options.Company.Address3
                    .Width = 240
                    .Font = FD3
                    ' Only this last header row gets left and right borders on both cells. This
                    ' joins it visually to the bordered column header below.
                    .CellBorder = eCellBorder.LeftRight
                End With
                Dim Tline302 As Reports.tDocuTbl = .GetNew()
                With Tline302

                    ' The leading spaces indent the T11 value inside its cell, since no label is
                    ' printed in front of it.
                    .Text = "     " & lrNo
                    .Width = 195
                    .Font = FD1
                    .CellBorder = eCellBorder.LeftRight
                End With
                With Rline301
                    .Cols.Add(Rline302)
                    .Cols.Add(Tline302)
                End With

                .ToTable(Rline301)

                ' This column-header row has six cells of widths 170, 60, 10, 50, 70 and 90. The
                ' item template row below repeats those widths exactly so each value lines up
                ' under its heading.
                Dim Rline401 As Reports.tDocuTbl = .GetNew()
                Dim cline1 As Reports.tDocuTbl = .GetNew()
                With cline1
                    .Text = "Description"
                    .Width = 170
                    .Font = FD1
                    .Align = eHoriAlign.Left
                    .CellBorder = eCellBorder.LeftRight
                End With

                Dim cline2 As Reports.tDocuTbl = .GetNew()
                With cline2
                    .Text = "Qty"
                    .Width = 60
                    .Font = FD1
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.LeftRight
                End With

                Dim cline3 As Reports.tDocuTbl = .GetNew()
                With cline3
                    ' The blank 10-wide column separates the right-aligned Qty from the
                    ' left-aligned Unit text.
                    .Text = ""
                    .Width = 10
                    .Font = FD1
                    .Align = eHoriAlign.Left
                    .CellBorder = eCellBorder.LeftRight
                End With

                Dim cline4 As Reports.tDocuTbl = .GetNew()
                With cline4
                    .Text = "Unit"
                    .Width = 50
                    .Font = FD1
                    .Align = eHoriAlign.Left
                    .CellBorder = eCellBorder.LeftRight
                End With

                Dim cline5 As Reports.tDocuTbl = .GetNew()
                With cline5
                    .Text = "Nett Rt"
                    .Width = 70
                    .Font = FD1
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.LeftRight
                End With

                Dim cline6 As Reports.tDocuTbl = .GetNew()
                With cline6
                    .Text = "Amount"
                    .Width = 90
                    .Font = FD1
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.LeftRight
                End With

                ' Cols order fixes column position. Reordering these Add calls would move the
                ' headings out of step with the item cells, which are addressed by index 0 to 5.
                With Rline401
                    .Cols.Add(cline1)
                    .Cols.Add(cline2)
                    .Cols.Add(cline3)
                    .Cols.Add(cline4)
                    .Cols.Add(cline5)
                    .Cols.Add(cline6)
                End With

                ' The heading row is emitted once, before any item rows.
                .ToTable(Rline401)
                ' Rline3 is a single template row reused for every item. Each loop pass overwrites
                ' the text of its six cells and then hands it to ToTable.
                Dim Rline3 As Reports.tDocuTbl = .GetNew()
                Dim T1 As Reports.tDocuTbl = .GetNew
                With T1
                    .Width = 170
                    .Font = FD3
                    .Align = eHoriAlign.Left
                End With
                Dim T2 As Reports.tDocuTbl = .GetNew
                With T2
                    .Width = 60
                    .Font = FD3
                    ' DecPlace 3 on the Qty cell matches the three-decimal FormatDec call used to
                    ' fill it in the loop.
                    .DecPlace = 3
                    .Align = eHoriAlign.Right
                End With
                Dim T3 As Reports.tDocuTbl = .GetNew
                With T3
                    .Width = 10
                    .Font = FD3
                    .Align = eHoriAlign.Left
                End With
                Dim T4 As Reports.tDocuTbl = .GetNew
                With T4
                    .Width = 50
                    .Font = FD3
                    .Align = eHoriAlign.Left
                End With
                Dim T5 As Reports.tDocuTbl = .GetNew
                With T5
                    .Width = 70
                    .Font = FD3
                    .Align = eHoriAlign.Right
                End With
                Dim T6 As Reports.tDocuTbl = .GetNew
                With T6
                    .Width = 90
                    .Font = FD3
                    .Align = eHoriAlign.Right
                End With
                With Rline3
                    .Cols.Add(T1)
                    .Cols.Add(T2)
                    .Cols.Add(T3)
                    .Cols.Add(T4)
                    .Cols.Add(T5)
                    .Cols.Add(T6)
                End With
                ' Iterates the Rows of the BindingSource's underlying DataSource rather than the
                ' BindingSource itself. Any filter or sort on BsItemLedger is therefore not
                ' applied, and DataSource must be a DataTable at run time.
                For Each R1 As DataRow In BsItemLedger.DataSource.Rows
                    With Rline3
                        ' The item alias is cut with Left(23) so the text fits the 170-wide
                        ' description column.
                        .Cols(0).Text = CStr(R1("itemAlias").Left(23))
                        .Cols(1).Text = .FormatDec(CDec(R1("qty")), 3)
                        .Cols(2).Text = ""
                        ' The unit symbol is trimmed and cut to 10 characters. SkipAsNumber marks
                        ' this cell so the table does not handle it as a number.
                        .Cols(3).Text = R1("UnitSymbol").ToString.Trim.Left(10)
                        .Cols(3).SkipAsNumber = True
                        ' The nett rate is NetAmt divided by qty, so NetAmt 250 with qty 4 prints
                        ' 62.50. A zero or negative quantity leaves the cell blank, which also
                        ' avoids dividing by zero.
                        If R1("qty") > 0 Then
                            .Cols(4).Text = .FormatDec(CDec(R1("NetAmt") / R1("qty")), 2)
                        Else
                            .Cols(4).Text = ""
                        End If

                        .Cols(5).Text = .FormatDec(CDec(R1("NetAmt")), 2)
                    End With
                    ' Each call appends the template's current contents as a new body row. The
                    ' cells must therefore be fully set before this call, and the next iteration
                    ' then overwrites them.
                    .ToTable(Rline3, 2)
                Next
                ' The five summary rows below share a layout of 170, 70 and 10-wide blank cells
                ' followed by a 100-wide label and a 100-wide amount.
                Dim Rline4 As Reports.tDocuTbl = .GetNew()
                Dim T41 As Reports.tDocuTbl = .GetNew
                With T41
                    .Text = ""
                    .Width = 170
                    .Font = FD1
                    .Align = eHoriAlign.Left
                    ' Only the Gross Amt. row and the Nett Amount cells use Grid borders. This
                    ' boxes the opening and closing figures of the summary.
                    .CellBorder = eCellBorder.Grid
                End With
                Dim T42 As Reports.tDocuTbl = .GetNew
                With T42
                    .Text = ""
                    .Width = 70
                    .Font = FD1
                    .Align = eHoriAlign.Left
                    .CellBorder = eCellBorder.Grid
                End With
                Dim T43 As Reports.tDocuTbl = .GetNew
                With T43
                    .Text = ""
                    .Width = 10
                    .Font = FD1
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.Grid
                End With
                Dim T44 As Reports.tDocuTbl = .GetNew
                With T44
                    .Text = "Gross Amt."
                    .Width = 100
                    .Font = FD1
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.Grid
                End With
                Dim T45 As Reports.tDocuTbl = .GetNew
                With T45
                    ' gross is the master's dr_amt, which stays 0 when BsMaster is missing or
                    ' empty.
                    .Text = .FormatDec(gross, 2)
                    .Width = 100
                    .Font = FD1
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.Grid
                End With
                With Rline4
                    .Cols.Add(T41)
                    .Cols.Add(T42)
                    .Cols.Add(T43)
                    .Cols.Add(T44)
                    .Cols.Add(T45)
                End With
                Dim Rline5 As Reports.tDocuTbl = .GetNew()
                Dim T51 As Reports.tDocuTbl = .GetNew
                With T51
                    .Text = ""
                    .Width = 170
                    .Font = FD1
                    .Align = eHoriAlign.Left
                End With
                Dim T52 As Reports.tDocuTbl = .GetNew
                With T52
                    .Text = ""
                    .Width = 70
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                Dim T53 As Reports.tDocuTbl = .GetNew
                With T53
                    .Text = ""
                    .Width = 10
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                Dim T54 As Reports.tDocuTbl = .GetNew
                With T54
                    ' The label is the prefixed Add text built from BsTran, or plain "Add" when
                    ' BsTran gave nothing.
                    .Text = AddDescription
                    .Width = 100
                    .Font = FD3
                    .Align = eHoriAlign.Right
                End With
                Dim T55 As Reports.tDocuTbl = .GetNew
                With T55
                    .Text = .FormatDec(TotAddOn, 2)
                    .Width = 100
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                With Rline5
                    .Cols.Add(T51)
                    .Cols.Add(T52)
                    .Cols.Add(T53)
                    .Cols.Add(T54)
                    .Cols.Add(T55)
                End With
                Dim Rline6 As Reports.tDocuTbl = .GetNew()
                Dim T61 As Reports.tDocuTbl = .GetNew
                With T61
                    .Text = ""
                    .Width = 170
                    .Font = FD1
                    .Align = eHoriAlign.Left
                End With
                Dim T62 As Reports.tDocuTbl = .GetNew
                With T62
                    .Text = ""
                    .Width = 70
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                Dim T63 As Reports.tDocuTbl = .GetNew
                With T63
                    .Text = ""
                    .Width = 10
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                Dim T64 As Reports.tDocuTbl = .GetNew
                With T64
                    .Text = LessDescription
                    .Width = 100
                    .Font = FD3
                    .Align = eHoriAlign.Right
                End With
                Dim T65 As Reports.tDocuTbl = .GetNew
                With T65
                    .Text = .FormatDec(TotLess, 2)
                    .Width = 100
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                With Rline6
                    .Cols.Add(T61)
                    .Cols.Add(T62)
                    .Cols.Add(T63)
                    .Cols.Add(T64)
                    .Cols.Add(T65)
                End With
                Dim Rline601 As Reports.tDocuTbl = .GetNew()
                Dim T601 As Reports.tDocuTbl = .GetNew
                With T601
                    .Text = ""
                    .Width = 170
                    .Font = FD1
                    .Align = eHoriAlign.Left
                End With
                Dim T6011 As Reports.tDocuTbl = .GetNew
                With T6011
                    .Text = ""
                    .Width = 70
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                Dim T6022 As Reports.tDocuTbl = .GetNew
                With T6022
                    .Text = ""
                    .Width = 10
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With

                Dim T6033 As Reports.tDocuTbl = .GetNew
                With T6033
                    .Text = "Round off"
                    .Width = 100
                    .Font = FD3
                    .Align = eHoriAlign.Right
                End With

                Dim T6044 As Reports.tDocuTbl = .GetNew
                With T6044

                    ' TotRoundOff comes from BsTran's RoundOffAmt and is printed as read, with two
                    ' decimals. A negative value prints with its sign.
                    .Text = .FormatDec(TotRoundOff, 2)
                    .Width = 100
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                With Rline601
                    .Cols.Add(T601)
                    .Cols.Add(T6011)
                    .Cols.Add(T6022)
                    .Cols.Add(T6033)
                    .Cols.Add(T6044)
                End With

                Dim Rline7 As Reports.tDocuTbl = .GetNew()
                Dim T71 As Reports.tDocuTbl = .GetNew
                With T71
                    ' The footer text shares the bottom row with the Nett Amount figures rather
                    ' than having a row of its own.
                    .Text = "Powered by Hisab"
                    .Width = 170
                    .Font = FD1
                    .Align = eHoriAlign.Left
                End With
                Dim T72 As Reports.tDocuTbl = .GetNew
                With T72
                    .Text = ""
                    .Width = 70
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                Dim T73 As Reports.tDocuTbl = .GetNew
                With T73
                    .Text = ""
                    .Width = 10
                    .Font = FD1
                    .Align = eHoriAlign.Right
                End With
                Dim T74 As Reports.tDocuTbl = .GetNew
                With T74
                    .Text = "Nett Amount"
                    .Width = 100
                    .Font = FD2
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.Grid
                End With
                Dim T75 As Reports.tDocuTbl = .GetNew
                With T75
                    ' This is BsTran's GrossAmt shown as the bill's final figure. It is not
                    ' recomputed from gross, add, less or round-off here.
                    .Text = .FormatDec(TotItems, 2)
                    .Width = 100
                    .Font = FD2
                    .Align = eHoriAlign.Right
                    .CellBorder = eCellBorder.Grid
                End With

                With Rline7
                    .Cols.Add(T71)
                    .Cols.Add(T72)
                    .Cols.Add(T73)
                    .Cols.Add(T74)
                    .Cols.Add(T75)
                End With
                ' Summary rows print in the order of these calls: gross, add, less, round off,
                ' then nett amount.
                .ToSummary(Rline4)
                .ToSummary(Rline5)
                .ToSummary(Rline6)
                .ToSummary(Rline601)
                .ToSummary(Rline7)
                ' TableStop closes the table after every body and summary row has been added. Rows
                ' handed over after it are not part of this report.
                .TableStop()
            End With

            ' Reached only if every step above completed without throwing.
            RsData = eRepoStatus.Success
            Return RsData
        End Function

    End Class
End Namespace
