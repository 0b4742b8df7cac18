' Prints a sale memo as a landscape report table. It reads the bill header from the master source,
' tax and route fields from the item-ledger source, and totals from the transaction source plus
' aggregate queries on itemtran and journal for the given journalID. Rows are then emitted in
' fixed order through one WinTable: title, company and memo lines, company tax numbers, a column
' caption row, one detail row per item-ledger row, and a summary row. The summary row goes through
' ToSummary, and TableStop closes the table. Every detail and caption row must be added with
' ToTable before those last two calls.
Option Strict Off
Imports HReportSys = HisabSys.Reports
Imports Hisab_Sys = HisabSys.ModuleSystem
Imports HisabSys
Imports HisabSys.Reports
Imports System.Drawing.Text
Imports System.Data.SqlClient
Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' Everything is built inside one WinTable. ertn starts as NA and is set to Success only at the
    ''' very end, so any run that finishes returns Success.
    ''' </summary>
    Public Function SaleBill19(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
        Dim ertn As eRepoStatus = eRepoStatus.NA
        Dim pgSet As New HReportSys.tPgSettings
        With pgSet
            ' The two-cell header rows and the summary row are each 680 wide, which is 700 less
            ' the left and right margins of 10.
            .SetPaper(300, 700)
            .SetMargins(10, 10, 10, 10)
            .AutoPgNo.SwithOn = False
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20

            .PageSettings.Landscape = True
            .ClosePreviewAfterPrint = True
        End With
        ' All rows below, including the summary, are added to this one table.
        Dim reportTable As New HReportSys.WinTable(pgSet, 0, HReportSys.WinTable.eWaitWindType.WaitWind)
        With reportTable

            Dim billAmt As Decimal = 0.0
            Dim billNumber As String = ""
            Dim billDate As String = ""
            Dim billRemarks As String = ""
            ' Header values are read only when BsMaster exists and has rows. Otherwise the amount
            ' stays 0 and the number, date and remarks stay empty, so the memo line prints with
            ' blanks. With Option Strict Off, each field is converted to the variable's type at
            ' run time.
            If BsMaster Is Nothing = False Then
                If BsMaster.Count > 0 Then
                    billAmt = BsMaster.Current("dr_amt")
                    billNumber = BsMaster.Current("voucher_id")
                    billDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    billRemarks = BsMaster.Current("journal_remarks")
                End If
            End If
            Dim outOfState As Boolean = False
            Dim totGross As Decimal = 0
            Dim totAddAmt As Decimal = 0
            Dim totLessAmt As Decimal = 0
            Dim totRoundOffAmt As Decimal = 0
            Dim partyName As String = ""
            Dim AddAmountDesc As String = ""
            Dim gstno As String = ""
            Dim Add_Amount As String = "Add"
            Dim Less_Amount As String = "Less"
            Dim RouteName As String = ""
            Dim AdjDescription As String = "Adjustment"
            Dim cstNo As String = ""
            Dim totAdjAmt As Decimal = 0.0
            Dim docCount As Integer = 0
            Dim totMRP As Decimal = 0.0
            Dim totED As Decimal = 0.0
            Dim totSFree As Decimal = 0.0
            Dim totIDisc As Decimal = 0.0
            Dim totTDisc As Decimal = 0.0
            Dim totDisc As Decimal = 0.0
            Dim totTax As Decimal = 0.0
            Dim totAmount As Decimal = 0.0
            Dim totTradeAmount As Decimal = 0.0
            Dim lastPurchaseDate As DateTime = Now
            Dim lastPurchaseAmount As Decimal = 0.0
            Dim lastPurchaseRemarks As String = ""

            ' These reads sit outside any Nothing or Count check, so BsItemLedger must be set and
            ' have a current row before this function is called. ToString turns a DBNull GST
            ' number into an empty string.
            cstNo = BsItemLedger.Current("CrAcGSTN").ToString
            outOfState = BsItemLedger.Current("OtherState")
            gstno = BsItemLedger.Current("RegNo").ToString
            ' The totals, labels and last-purchase lookup run only when BsTran has rows. Otherwise
            ' every total stays 0 and the labels keep their defaults "Add", "Less" and
            ' "Adjustment".
            If BsTran Is Nothing = False Then
                If BsTran.Count > 0 Then
                    totGross = BsTran.Current("GrossAmt")
                    totAddAmt = BsTran.Current("AddAmt")
                    totLessAmt = BsTran.Current("LessAmt")
                    totAdjAmt = BsTran.Current("AdjAmt")
                    totRoundOffAmt = BsTran.Current("RoundOffAmt")
                    partyName = BsTran.Current("T1")
                    AddAmountDesc = BsTran.Current("T11")
                    ' One aggregate row covers all item lines of the journal. If no itemtran rows
                    ' match, COUNT gives 0 while each SUM comes back NULL.
                    Dim sqlQ As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                    Using rdr As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(sqlQ, HisabSys.eConnString.BussinessOrData)
                        If rdr.HasRows Then
                            ' An aggregate query without GROUP BY returns a single row, so this
                            ' loop runs once.
                            Do While rdr.Read
                                docCount = rdr.Item("totCount")
                                totMRP = rdr.Item("totMRP")
                                totAmount = rdr.Item("totAmount")
                                totTradeAmount = rdr.Item("totTrade")
                                totED = rdr.Item("totED")
                                totSFree = rdr.Item("totFree")
                                totTax = rdr.Item("totTax")
                            Loop
                        End If
                    End Using
                    ' The item discount is charged on the rate less EDamt. Example: 10 percent,
                    ' billRate 120, EDamt 20, qty 3 gives 10 × 100 × 3 × 0.01 = 30.
                    totIDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    ' The trade discount uses the same base as the item discount, but with
                    ' TradeDiscPercent.
                    totTDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    ' totDisc is the sum of the two discount queries above.
                    totDisc = totIDisc + totTDisc
                    Add_Amount = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    Less_Amount = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    ' Only this label falls back when the description trims to empty, so a blank
                    ' AdjDescription becomes "Adjustment".
                    AdjDescription = BsTran.Current("AdjDescription").ToString.Trim
                    Add_Amount = IIf(Add_Amount.Length > 0, Add_Amount, "Add")
                    Less_Amount = IIf(Less_Amount.Length > 0, Less_Amount, "Less")
                    AdjDescription = IIf(AdjDescription.Length > 0, AdjDescription, "Adjustment")

                    RouteName = BsItemLedger.Current("RouteName")
                    ' This fetches the newest journal entry for the bill's credit account that
                    ' came from the Receive or Journal screen. Val turns a non-numeric or empty
                    ' CrAccID into 0. BsMaster.Current is read here without the earlier Nothing
                    ' and Count check, so the master must also have a current row whenever BsTran
                    ' has rows.
                    Using dtLastPurchase As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & Val(BsMaster.Current("CrAccID").ToString).ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If dtLastPurchase.Rows.Count > 0 Then
                            ' The date is passed as text and converted to DateTime at run time.
                            ' When no row is found, lastPurchaseDate keeps the time at which it
                            ' was declared.
                            lastPurchaseDate = dtLastPurchase.Rows.Item(0).Item("journal_dt").ToString
                            lastPurchaseAmount = Val(dtLastPurchase.Rows.Item(0).Item("dr_amt").ToString)
                            lastPurchaseRemarks = dtLastPurchase.Rows.Item(0).Item("journal_remarks").ToString
                        End If
                    End Using

                End If
            End If
            Dim fontD As Font = .FontDefault
            ' The title font is the table default font at size 11, bold.
            Dim font2 As Font = .Font2Font(fontD, 11, FontStyle.Bold)
            ' Each row or cell is a tDocuTbl from GetNew. A row shows either its own Text or the
            ' cells added to its Cols, and ToTable appends it to the table.
            Dim row1 As tDocuTbl = .GetNew
            With row1
                .Text = "TAX INVOICE"
                .Font = font2
                .Align = eHoriAlign.Center
            End With
            .ToTable(row1, 0)

            ' The company name and the memo number with date sit side by side in two 340-wide
            ' cells.
            Dim rowMain1 As tDocuTbl = .GetNew
            Dim cMLeft1 As tDocuTbl = .GetNew
            With cMLeft1
                .Text = BusinessData.Options.Company.Name
                .Width = 340
                .Font = fontD
            End With
            Dim cMRight1 As tDocuTbl = .GetNew
            With cMRight1
                ' billNumber and billDate are empty here when the master had no rows.
                .Text = "Memo No. " & billNumber & "  Memo Date : " & billDate
                .Width = 340
                .Font = fontD
            End With
            With rowMain1
                .Cols.Add(cMLeft1)
                .Cols.Add(cMRight1)
            End With
            .ToTable(rowMain1, 0)
            'end of row1

            Dim rowMain2 As tDocuTbl = .GetNew

            Dim cMLeft2 As tDocuTbl = .GetNew
            With cMLeft2
                .Text = BusinessData.Options.Company.Address1
                .Width = 340
                .Font = fontD
            End With
            Dim cMRight2 As tDocuTbl = .GetNew
            With cMRight2
                ' partyName comes from column T1 of the transaction source and is empty when that
                ' source had no rows.
                .Text = "To " & partyName
                .Width = 340
                .Font = fontD
            End With
            With rowMain2
                .Cols.Add(cMLeft2)
                .Cols.Add(cMRight2)
            End With
            .ToTable(rowMain2, 0)

            Dim rowSub1 As tDocuTbl = .GetNew
            Dim cMLeft3 As tDocuTbl = .GetNew
            With cMLeft3
                .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                .Width = 340
                .Font = fontD
                ' Grid borders begin with this row; none of the rows above set a CellBorder.
                .CellBorder = eCellBorder.Grid
            End With
            Dim cMRight3 As tDocuTbl = .GetNew
            With cMRight3
                ' The right cell shows the T11 text from the transaction source.
                .Text = AddAmountDesc
                .Width = 340
                .Font = fontD
                .CellBorder = eCellBorder.Grid
            End With
            With rowSub1
                .Cols.Add(cMLeft3)
                .Cols.Add(cMRight3)
            End With
            .ToTable(rowSub1, 0)
            ' The caption row has eight cells totalling 685 wide. The detail row below repeats
            ' these widths cell for cell so the columns line up.
            Dim rowSub22 As tDocuTbl = .GetNew 'row of caption
            Dim cell221 As tDocuTbl = .GetNew 'left cell of row of caption
            With cell221
                .Text = "Qty"
                .Width = 60
                .Font = fontD
                .Align = eHoriAlign.Center
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell222 As tDocuTbl = .GetNew  'middle cell of row of caption
            With cell222
                .Text = "  Description"
                .Width = 200
                .Font = fontD
                .Align = eHoriAlign.Left
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell223 As tDocuTbl = .GetNew 'middle cell of row of caption
            With cell223
                .Text = "Batch"
                .Width = 95
                .Font = fontD
                .Align = eHoriAlign.Left
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell224 As tDocuTbl = .GetNew  'middle cell of row of caption
            With cell224
                ' This caption and the next are blank, and detail columns 3 and 4 are filled with
                ' empty text to match.
                .Text = ""
                .Width = 55
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell225 As tDocuTbl = .GetNew
            With cell225
                .Text = ""
                .Width = 50
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell2252 As tDocuTbl = .GetNew
            With cell2252
                .Text = "GST%"
                .Width = 50
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell226 As tDocuTbl = .GetNew
            With cell226
                .Text = "Nett Rt"
                .Width = 80
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With

            Dim cell227 As tDocuTbl = .GetNew  'last cell of row of caption
            With cell227
                .Text = "Amount"
                .Width = 95
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With

            With rowSub22
                .Cols.Add(cell221)
                .Cols.Add(cell222)
                .Cols.Add(cell223)
                .Cols.Add(cell224)
                .Cols.Add(cell225)
                .Cols.Add(cell2252)
                .Cols.Add(cell226)
                .Cols.Add(cell227)
            End With
            .ToTable(rowSub22, 0)
            '************ table detail ********************************
            Dim rowSub24 As tDocuTbl = .GetNew
            Dim cell241 As tDocuTbl = .GetNew
            With cell241
                .Width = 60
                .Font = fontD
                ' DecPlace 3 matches the three decimals used when formatting qty in the loop.
                .DecPlace = 3
                .Align = eHoriAlign.Center
            End With
            Dim ccell242 As tDocuTbl = .GetNew
            With ccell242
                .Width = 200
                .Font = fontD
                .Align = eHoriAlign.Left
            End With
            Dim ccell243 As tDocuTbl = .GetNew
            With ccell243
                .Width = 95
                .Font = fontD
                .Align = eHoriAlign.Left
            End With
            Dim ccell244 As tDocuTbl = .GetNew
            With ccell244
                .Width = 55
                .Font = fontD
                .Align = eHoriAlign.Right
            End With
            Dim ccell245 As tDocuTbl = .GetNew
            With ccell245
                .Width = 50
                .Font = fontD
                .Align = eHoriAlign.Right
            End With
            Dim ccell2453 As tDocuTbl = .GetNew
            With ccell2453
                .Width = 50
                .Font = fontD
                .Align = eHoriAlign.Right
            End With
            Dim ccell246 As tDocuTbl = .GetNew
            With ccell246
                .Width = 80
                .Font = fontD
                .Align = eHoriAlign.Right
            End With
            Dim ccell247 As tDocuTbl = .GetNew
            With ccell247
                .Width = 95
                .Font = fontD
                .Align = eHoriAlign.Right
            End With

            ' The same rowSub24 and its cells are refilled on every pass of the loop below and
            ' handed to ToTable each time.
            With rowSub24
                .Cols.Add(cell241)
                .Cols.Add(ccell242)
                .Cols.Add(ccell243)
                .Cols.Add(ccell244)
                .Cols.Add(ccell245)
                .Cols.Add(ccell2453)
                .Cols.Add(ccell246)
                .Cols.Add(ccell247)
            End With

            ' This walks every row of the underlying DataTable, which is late-bound through Option
            ' Strict Off. Any filter or sort on the BindingSource is not applied, and the current
            ' row has no effect.
            For Each r As DataRow In BsItemLedger.DataSource.Rows
                With rowSub24
                    .Cols(0).Text = .FormatDec(r("qty"), 3)
                    ' The name gets a two-space indent and is cut to 23 characters. The batch text
                    ' is trimmed first, then cut to 10.
                    .Cols(1).Text = "  " & Left(r("nm").ToString, 23)
                    .Cols(2).Text = Left(r("mybatch").ToString.Trim, 10)
                    .Cols(2).SkipAsNumber = True
                    .Cols(3).Text = ""
                    .Cols(4).Text = ""
                    .Cols(5).Text = .FormatDec(r("taxpercent"), 0)
                    ' The net rate is shown only for a positive qty, which avoids dividing by
                    ' zero. For example, NetAmt 250 with qty 4 prints 62.50; zero or negative qty
                    ' leaves the cell blank.
                    If r("qty") > 0 Then
                        .Cols(6).Text = .FormatDec(r("NetAmt") / r("qty"), 2)
                    Else
                        .Cols(6).Text = ""
                    End If
                    .Cols(7).Text = .FormatDec(r("NetAmt"), 2)
                End With
                .ToTable(rowSub24, 0)
            Next
            '********************** end table detail

            Dim rowSub3 As tDocuTbl = .GetNew
            ' The summary row's eight cells total 680 wide and do not follow the detail column
            ' widths.
            Dim cell31 As tDocuTbl = .GetNew
            With cell31
                .Text = "Gross"
                .Width = 50
                .Font = fontD
                .Align = eHoriAlign.Center
                .CellBorder = eCellBorder.Grid
            End With

            Dim cell31A As tDocuTbl = .GetNew
            With cell31A
                ' The "Gross" label shows the master dr_amt.
                .Text = "Rs. " & .FormatDec(billAmt, 2)
                .Width = 200
                .Font = fontD
                .Align = eHoriAlign.Left
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell31MID2 As tDocuTbl = .GetNew
            With cell31MID2
                .Text = "GST"
                .Width = 80
                .Font = fontD
                .Align = eHoriAlign.Left
                .CellBorder = eCellBorder.Grid
            End With
            Dim cell31MID3 As tDocuTbl = .GetNew
            With cell31MID3
                ' The GST figure is SUM(TaxAmt) from the item query; it is 0 if the transaction
                ' source had no rows.
                .Text = .FormatDec(totTax, 2)
                .Width = 70
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With

            Dim cMID4 As tDocuTbl = .GetNew
            With cMID4
                .Text = "R.Off"
                .Width = 50
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With
            Dim cMID5 As tDocuTbl = .GetNew
            With cMID5
                ' The round-off comes from RoundOffAmt on the transaction source.
                .Text = .FormatDec(totRoundOffAmt, 2)
                .Width = 50
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With
            Dim cMID6 As tDocuTbl = .GetNew
            With cMID6
                .Text = "Nett Amt."
                .Width = 80
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With
            Dim cMID7 As tDocuTbl = .GetNew
            With cMID7
                ' The "Nett Amt." label shows GrossAmt from the transaction source, not the master
                ' amount shown beside "Gross".
                .Text = .FormatDec(totGross, 2)
                .Width = 100
                .Font = fontD
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Grid
            End With

            With rowSub3
                .Cols.Add(cell31)
                .Cols.Add(cell31A)
                .Cols.Add(cell31MID2)
                .Cols.Add(cell31MID3)
                .Cols.Add(cMID4)
                .Cols.Add(cMID5)
                .Cols.Add(cMID6)
                .Cols.Add(cMID7)
            End With
            ' The summary goes through ToSummary instead of ToTable, after all detail rows.
            ' TableStop then closes the table, so nothing can be added after it.
            .ToSummary(rowSub3)

            .TableStop()

        End With
        ' The status is set only here.
        ertn = eRepoStatus.Success
        Return ertn
    End Function
End Class
End Namespace
