' Builds a dot-matrix tax invoice for one journal entry as a fixed-width text table and hands it
' to the report engine in HisabSys.Reports. Header values come from the current rows of the three
' BindingSources, plus direct SQL lookups on the credit account and on the journal's itemtran
' lines; item totals and discount sums are computed in SQL, not from the bound rows. Rows are
' queued in a fixed order: title and party block, column header, one grid row refilled per item,
' then a summary band with totals, net amount, a balance or zone line, remarks and a signature
' line. Most rows add up to 95 characters at 12 characters per inch. Any exception ends the bill
' in the Catch block, and TableStop is then never reached.
Imports System.Data.SqlClient
Imports HisabGST.HisabError.clsCommon
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST.oReports
    Partial Public Class DOS

        ''' <summary>
        ''' BsMaster supplies bill number, dates, taxable amount and the credit account; BsTran
        ''' supplies gross, add, less, round-off, adjustment and customer text; BsItemLedger
        ''' supplies the per-item rows plus state, registration and route fields from its current
        ''' row.
        ''' </summary>
        Public Sub SaleBill11(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
            Try
                Dim oStatus As eRepoStatus = eRepoStatus.NA

                ' Page setup for the table: paper, margins and an automatic page number that is
                ' switched off, so its prefix and alignment have no effect while SwithOn stays
                ' False.
                Dim oPg As New HisabSys.Reports.tPgSettings()
                With oPg
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)
                    With .AutoPgNo
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = eAutoPgnoAlign.BottomRight
                    End With
                End With

                ' The table is keyed by the journal ID text and prints at 12 characters per inch.
                ' Every column width below counts characters at that pitch.
                Dim oTab As New HisabSys.Reports.DosTable(journalID.ToString(), oPg, eDotPitch.CPI12)
                With oTab
                    .ShowMarginBoundsInPreview = True

                    'Row Template
                    Dim rowTemplate = .GetNew()
                    rowTemplate.Text = "Row Template"

                    'Bill template
                    Dim BillTitle = .GetClone(rowTemplate, "   TAX INVOICE")
                    With BillTitle
                        .Align = eHoriAlign.Center
                        .EscCode = eEscPrint.Italics
                        .SkipFullCompress = True
                    End With

                    'Master
                    Dim MasterBillNo As String = "", MasterBillDt As String = "", MasterBillDueDt As String = ""
                    Dim billDueDays As Integer = 0
                    ' The N1 field of the credit account's accDetails row is used as the number of
                    ' days until payment is due. Val turns an empty or non-numeric value into 0,
                    ' which makes the due date equal the bill date.
                    billDueDays = CInt(Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString()))))

                    Dim MasterBillAmt As Decimal = 0
                    ' Bill fields stay as empty strings and 0 when BsMaster has no rows. For
                    ' example, a journal_dt plus billDueDays of 30 gives a due date 30 days later,
                    ' formatted by DateAny.
                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            MasterBillAmt = CType(BsMaster.Current("dr_amt"), Decimal)
                            MasterBillNo = CStr(BsMaster.Current("voucher_id"))
                            MasterBillDt = oTab.Tools.DateAny(CType(BsMaster.Current("journal_dt"), DateTime))
                            MasterBillDueDt = oTab.Tools.DateAny(DateAdd(DateInterval.Day, billDueDays, CType(BsMaster.Current("journal_dt"), DateTime)))
                        End If
                    End If

                    'Now Tran

                    Dim RouteNm As String = "",
                        ZoneNm As String = ""
                    Dim NetAmt As Decimal = 0,
                        AddAmt As Decimal = 0,
                        LessAmt As Decimal = 0,
                        RndOff As Decimal = 0

                    Dim Dl As String = "",
                        Address As String = "", ShowThisCustomerName As String = ""
                    Dim TotItems As Integer = 0
                    Dim TotMRPAmt As Decimal = 0, TotTradeAmt As Decimal = 0, TotCDamt As Decimal = 0, TotEDamt As Decimal = 0, TotFreeAmt As Decimal = 0
                    Dim tradediscPercent As Decimal = 0, TotDiscPercent As Decimal = 0, TotTax As Decimal = 0, TotAmount As Decimal = 0

                    Dim OtherState As Boolean = False
                    ' OtherState chooses the tax split in the summary: False prints CGST, SGST and
                    ' GST columns, True prints a single IGST column.
                    OtherState = CType(BsItemLedger.Current("OtherState"), Boolean)
                    Dl = BsItemLedger.Current("RegNo").ToString()

                    ' One aggregate row per journal. With no itemtran lines, COUNT gives 0 but
                    ' each SUM comes back as DBNull, and the Decimal casts below throw into the
                    ' Catch block.
                    Dim query As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString()

                    Using ordrDth As SqlDataReader = oSQL.Run.Reader(query, eConnString.BussinessOrData)
                        If ordrDth.HasRows Then
                            While ordrDth.Read()
                                TotItems = CInt(ordrDth("totCount"))
                                TotMRPAmt = CType(ordrDth("totMRP"), Decimal)
                                TotAmount = CType(ordrDth("totAmount"), Decimal)
                                TotTradeAmt = CType(ordrDth("totTrade"), Decimal)
                                TotEDamt = CType(ordrDth("totED"), Decimal)
                                TotFreeAmt = CType(ordrDth("totFree"), Decimal)
                                TotTax = CType(ordrDth("totTax"), Decimal)
                            End While
                        End If
                    End Using

                    ' Cash discount amount: percent times (billRate minus EDamt) times qty, scaled
                    ' by 0.01. For example, 2% on a rate of 100 with EDamt 0 and qty 10 gives
                    ' 2*100*10*0.01 = 20.
                    TotCDamt = CType(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString()), Decimal)
                    ' Trade discount amount, computed the same way from TradeDiscPercent on the
                    ' same base.
                    tradediscPercent = CType(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString()), Decimal)

                    ' Despite its name, TotDiscPercent holds the sum of the two discount amounts.
                    ' It prints negated as "Discount" in the second summary line.
                    TotDiscPercent = TotCDamt + tradediscPercent

                    Dim AddTitle As String = "Add", LessTitle As String = "Less", AdjusTitle As String = "", AdjusDesc As String = ""
                    Dim AdjusAmt As Decimal = 0
                    ' The last-receipt defaults survive when no matching journal row exists.
                    ' lastreceipt is only printed when lastreceiptamt is above 0, so the Now
                    ' default is never shown.
                    Dim lastreceipt As Date = Now
                    Dim lastreceiptamt As Decimal = 0
                    Dim lastreceiptDesc As String = ""

                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then
                            ' GrossAmt from the transaction row is what later prints as NET and is
                            ' spelled out in words.
                            NetAmt = CType(BsTran.Current("GrossAmt"), Decimal)
                            AddAmt = CType(BsTran.Current("AddAmt"), Decimal)
                            LessAmt = CType(BsTran.Current("LessAmt"), Decimal)
                            RndOff = CType(BsTran.Current("RoundOffAmt"), Decimal)
                            ShowThisCustomerName = CType(BsTran.Current("T1"), String)

                            Address = CType(BsTran.Current("T11"), String)


                            ' Titles are labelled with the trimmed descriptions, e.g. an
                            ' AddDescription of "Freight" gives "Add Freight". An empty
                            ' AdjDescription falls back to "Adjustment".
                            AddTitle = "Add " & BsTran.Current("AddDescription").ToString().Trim()
                            LessTitle = "Less " & BsTran.Current("LessDescription").ToString().Trim()
                            AdjusTitle = BsTran.Current("AdjDescription").ToString().Trim()

                            AddTitle = IIf(AddTitle.Length > 0, AddTitle, "Add")
                            LessTitle = IIf(LessTitle.Length > 0, LessTitle, "Less")
                            AdjusTitle = IIf(AdjusTitle.Length > 0, AdjusTitle, "Adjustment")

                            AdjusAmt = CType(BsTran.Current("AdjAmt"), Decimal)

                            RouteNm = CType(BsItemLedger.Current("RouteName"), String)

                            ' journal_remarks is kept as ZoneNm. It feeds the line under NET,
                            ' together with or instead of the ledger balance.
                            ZoneNm = CType(BsMaster.Current("journal_remarks"), String)

                            ' Fetches the most recent 'Receive' or 'Journal' entry for the same
                            ' credit account, newest journal_dt first. Its date, amount and
                            ' remarks feed the remarks line when no fixed bill remark is
                            ' configured.
                            Using dtab As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString() + " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)

                                If dtab.Rows.Count > 0 Then
                                    lastreceipt = CDate(dtab.Rows(0)("journal_dt").ToString())
                                    lastreceiptamt = Val(dtab.Rows(0)("dr_amt").ToString())
                                    lastreceiptDesc = dtab.Rows(0)("journal_remarks").ToString()
                                End If

                            End Using
                        End If
                    End If

                    Dim TINNo As String = ""

                    ' The party's GSTN field decides the label on the customer side of TITLE5 by
                    ' its trimmed length.
                    TINNo = BsItemLedger.Current("CrAcGSTN").ToString()
                    'Title2 
                    Dim Title2 = .GetClone(rowTemplate, "TITLE2")
                    Dim Tit21 = .GetClone(rowTemplate)
                    Dim Tit22 = .GetClone(rowTemplate)
                    With Title2

                        .Cols.Add(Tit21)
                        .Cols.Add(Tit22)

                        ' 35 + 55 characters: company name on the left, bill number with date and
                        ' due date on the right.
                        .Cols(0).SetColumnAttribs(35, , 1)
                        .Cols(1).SetColumnAttribs(55, , 1)

                        .Cols(0).EscCode = eEscPrint.Bold
                        .Cols(1).EscCode = eEscPrint.Bold

                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(1).Align = eHoriAlign.Left

                        .Cols(0).Text = BusinessData.Options.Company.Name
                        .Cols(1).Text = "Memo No: " + MasterBillNo + " Date:" + MasterBillDt + " [Due:" + MasterBillDueDt + "]"
                    End With

                    ''''Address
                    Dim Title3 = .GetClone(rowTemplate, "TITLE3")
                    Dim Tit31 = .GetClone(rowTemplate)
                    Dim Tit32 = .GetClone(rowTemplate)
                    With Title3

                        .Cols.Add(Tit31)
                        .Cols.Add(Tit32)

                        ' 45 + 50 = 95 characters. TITLE4 and TITLE5 are cloned from this row and
                        ' keep its column layout and bold style.
                        .Cols(0).SetColumnAttribs(45, , 1)
                        .Cols(1).SetColumnAttribs(50, , 1)

                        .Cols(0).EscCode = eEscPrint.Bold
                        .Cols(1).EscCode = eEscPrint.Bold

                        .Cols(1).Align = eHoriAlign.Left

                        .Cols(0).Text = BusinessData.Options.Company.Address1

                        .Cols(1).Text = "Customer: " + ShowThisCustomerName + " [" + RouteNm + "]"
                    End With

                    Dim Title4 = .GetClone(Title3, "TITLE4")
                    With Title4
                        .Cols(0).Text = BusinessData.Options.Company.Address2
                        .Cols(1).Text = "Address : " + Address
                    End With

                    Dim Title5 = .GetClone(Title3, "TITLE5")
                    With Title5

                        .Cols(0).Text = BusinessData.Options.Company.tin & "  DL: " & BusinessData.Options.Company.dl_no

                        ' A trimmed length of 15 is labelled GSTN and 10 is labelled PAN. Any
                        ' other length prints "GSTN: N/A" but still shows the DL number. The value
                        ' printed is the untrimmed TINNo.
                        If Len(TINNo.ToString().Trim) = 15 Then

                            .Cols(1).Text = "GSTN: " & TINNo & "  DL: " & Dl

                        ElseIf Len(TINNo.ToString().Trim()) = 10 Then

                            .Cols(1).Text = "PAN : " & TINNo & "  DL: " & Dl
                        Else
                            .Cols(1).Text = "GSTN: N/A  DL: " & Dl
                        End If
                    End With

                    'Print Bill 
                    .ToTable(BillTitle)
                    .ToTable(Title2)
                    .ToTable(Title3)
                    .ToTable(Title4)
                    .ToTable(Title5)

                    ' h1 to h12 first hold the column captions for the header row. Inside the item
                    ' loop they are reused to hold each item's formatted cell text.
                    Dim h1 As String = "Qty"
                    Dim h2 As String = "Fr."
                    Dim h3 As String = "Description & Pack"
                    Dim h4 As String = "MFG"
                    Dim h5 As String = "Exp"
                    Dim h6 As String = "Batch"
                    Dim h7 As String = "HSN"
                    Dim h8 As String = "MRP"
                    Dim h9 As String = "Rate"
                    Dim h10 As String = "DISC"
                    Dim h11 As String = "GST"
                    Dim h12 As String = "Amount"

                    Dim GridHeader = .GetLine()
                    Dim dRowGrid = .GetClone(rowTemplate)

                    With dRowGrid

                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())

                        ' Twelve widths totalling 7+6+21+4+6+10+5+8+8+6+5+9 = 95 characters. The
                        ' caps applied in the loop (20 for name, 3 for MFG, 9 for batch, 4 for
                        ' HSN) keep values inside their columns.
                        .Cols(0).SetColumnAttribs(7, , 1)
                        .Cols(1).SetColumnAttribs(6, , 1)
                        .Cols(2).SetColumnAttribs(21, , 1)
                        .Cols(3).SetColumnAttribs(4, , 1)
                        .Cols(4).SetColumnAttribs(6, True, 1)
                        .Cols(5).SetColumnAttribs(10, True, 1)
                        .Cols(6).SetColumnAttribs(5, True, 1)
                        .Cols(7).SetColumnAttribs(8, True, 1)
                        .Cols(8).SetColumnAttribs(8, True, 1)
                        .Cols(9).SetColumnAttribs(6, True, 1)
                        .Cols(10).SetColumnAttribs(5, True, 1)
                        .Cols(11).SetColumnAttribs(9, True, 1)

                        .Cols(0).Text = h1
                        .Cols(1).Text = h2
                        .Cols(2).Text = h3
                        .Cols(3).Text = h4
                        .Cols(4).Text = h5
                        .Cols(5).Text = h6
                        .Cols(6).Text = h7
                        .Cols(7).Text = h8
                        .Cols(8).Text = h9
                        .Cols(9).Text = h10
                        .Cols(10).Text = h11
                        .Cols(11).Text = h12

                    End With

                    ' The caption row is framed by a line above and below, and the same three rows
                    ' are then handed to ToRepeat together with the title rows.
                    .ToTable(GridHeader)
                    .ToTable(dRowGrid)
                    .ToTable(GridHeader)

                    .ToRepeat(BillTitle)
                    .ToRepeat(Title2)
                    .ToRepeat(Title3)
                    .ToRepeat(Title4)
                    .ToRepeat(GridHeader)
                    .ToRepeat(dRowGrid)
                    .ToRepeat(GridHeader)

                    Dim tot As Integer = 0
                    ' Walks the rows of BsItemLedger's DataSource table directly, not the
                    ' BindingSource's current position. Each row refills the single dRowGrid
                    ' object, which is then passed to ToTable.
                    For Each row As DataRow In BsItemLedger.DataSource.Rows

                        ' Items with remarks get bold description and MRP. Both branches set
                        ' EscCode because dRowGrid is reused, so a bold setting would otherwise
                        ' carry into the next item.
                        If Len(row("remarks").ToString().Trim()) > 0 Then
                            dRowGrid.Cols(2).EscCode = eEscPrint.Bold
                            dRowGrid.Cols(7).EscCode = eEscPrint.Bold
                        Else
                            dRowGrid.Cols(2).EscCode = eEscPrint.Normal
                            dRowGrid.Cols(7).EscCode = eEscPrint.Normal
                        End If

                        ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                        ' "ABC" and a gap stays before the next column.
                        If Len(row("MFG").ToString()) > 3 Then
                            h4 = row("MFG").ToString().Substring(0, 3)
                        Else
                            h4 = row("MFG").ToString
                        End If

                        ' Keeps the last 9 characters of the batch to fit its 10-wide column, e.g.
                        ' "ABCDEFGHIJKL" prints as "DEFGHIJKL".
                        h6 = Microsoft.VisualBasic.Right(row("mybatch").ToString(), 9)

                        ' A null expiry converts to an empty string and leaves the cell blank.
                        ' Otherwise only month and two-digit year are printed.
                        If row("expdt").ToString() <> "" Then

                            h5 = CDate(row("expdt")).ToString("MM/yy")

                        Else
                            h5 = ""
                        End If


                        ' Names longer than 20 characters are cut to 20, leaving one space in the
                        ' 21-wide column.
                        If Len(row("nm").ToString()) > 20 Then
                            h3 = row("nm").ToString.Substring(0, 20)
                        Else
                            h3 = row("nm").ToString
                        End If
                        h1 = oTab.Tools.FormatDec(CType(row("qty"), Decimal), 1)
                        ' Free quantity shows only when above zero. Zero or negative prints blank
                        ' rather than 0.0.
                        If row("freeqty") > 0 Then

                            h2 = oTab.Tools.FormatDec(CType(row("freeqty"), Decimal), 1)

                        Else
                            h2 = ""
                        End If

                        ' HSN codes are cut to their first 4 characters, e.g. "30049099" prints as
                        ' "3004", to fit the 5-wide column.
                        If Len(row("hsn").ToString().Trim()) > 4 Then

                            h7 = row("hsn").ToString.Substring(0, 4)

                        Else

                            h7 = row("hsn").ToString()

                        End If
                        h8 = oTab.Tools.FormatDec(CType(row("mrpall"), Decimal), 2)
                        h9 = oTab.Tools.FormatDec(CType(row("billrate"), Decimal), 2)
                        ' The DISC cell is the sum of the trade and item discount percentages,
                        ' shown negated, e.g. 5 and 2 print as -7.00.
                        h10 = oTab.Tools.FormatDec(CType((row("tradediscpercent") + row("idiscPercent")) * -1, Decimal), 2)
                        h11 = oTab.Tools.FormatDec(CType(row("taxpercent"), Decimal), 1)

                        h12 = oTab.Tools.FormatDec(CType(row("NetAmt"), Decimal), 2)

                        With dRowGrid
                            .Cols(0).Text = h1
                            .Cols(1).Text = h2
                            .Cols(2).Text = h3
                            .Cols(3).Text = h4
                            .Cols(4).Text = h5
                            .Cols(5).Text = h6
                            .Cols(6).Text = h7
                            .Cols(7).Text = h8
                            .Cols(8).Text = h9
                            .Cols(9).Text = h10
                            .Cols(10).Text = h11
                            .Cols(11).Text = h12

                        End With

                        .ToTable(dRowGrid)

                    Next

                    '''NET Amount
                    .ToSummaryBand(.GetLine())

                    '. Total Items          Rs. xxx             CGST              xxx          Amount        xxx
                    Dim AmtLine1 = .GetNew()
                    With AmtLine1

                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        ' Seven columns of 10,10,10,10,10,35,10 = 95 characters. The first pass
                        ' prints captions, with the grand total of NetAmt already placed in the
                        ' last column.
                        .Cols(0).SetColumnAttribs(10, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(10, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)
                        .Cols(5).SetColumnAttribs(35, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = "TotalItem"
                        .Cols(1).Text = "Taxable"
                        If OtherState = False Then
                            .Cols(2).Text = "CGST"
                            .Cols(3).Text = "SGST"
                            .Cols(4).Text = "GST"
                        Else
                            .Cols(2).Text = "IGST"
                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        End If
                        .Cols(5).Text = "Amount"
                        .Cols(6).Text = .FormatDec(TotAmount, 2)
                    End With


                    ' The caption row is queued first. The same AmtLine1 object is then filled
                    ' with values and queued a second time.
                    .ToSummaryBand(AmtLine1)
                    ''e.g. 12                    45000.00           12000.00   12000.00  24000.00  Add          250.00
                    Dim Amt1 = AmtLine1

                    With Amt1
                        ' Taxable prints the master dr_amt, not a sum over the items. In a
                        ' same-state bill the tax is split in half, e.g. TotTax 240 gives CGST
                        ' 120.00, SGST 120.00 and GST 240.00. In an other-state bill the whole
                        ' 240.00 goes under IGST.
                        .Cols(0).Text = .FormatDec(TotItems, 0)
                        .Cols(1).Text = .FormatDec(MasterBillAmt, 2)

                        If OtherState = False Then
                            .Cols(2).Text = .FormatDec(TotTax / 2, 2)
                            .Cols(3).Text = .FormatDec(TotTax / 2, 2)
                            .Cols(4).Text = .FormatDec(TotTax, 2)
                        Else
                            .Cols(2).Text = .FormatDec(TotTax, 2)
                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        End If

                        .Cols(5).Text = AddTitle
                        .Cols(6).Text = .FormatDec(AddAmt, 2)

                    End With
                    .ToSummaryBand(AmtLine1)

                    '.TOT MRP : 0.00      Party A/c           Rs. xxx    Less           Rs. xxx
                    Dim AmtLine2 = .GetNew()
                    With AmtLine2

                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        ' 20,10,10,10,10,25,10 = 95 characters: discount total, free-goods MRP
                        ' value, a "Tot MRP" label, then the Less title and amount.
                        .Cols(0).SetColumnAttribs(20, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(10, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)
                        .Cols(5).SetColumnAttribs(25, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = "Discount"
                        ' Negated so that a discount of 20 prints as -20.00, matching the sign of
                        ' the DISC column.
                        .Cols(1).Text = .FormatDec(TotDiscPercent * -1, 2)
                        .Cols(2).Text = "Free"
                        ' TotFreeAmt is MRP times free quantity summed over the journal's items.
                        .Cols(3).Text = .FormatDec(TotFreeAmt, 2)
                        .Cols(4).Text = "Tot MRP"
                        .Cols(5).Text = LessTitle
                        .Cols(6).Text = .FormatDec(LessAmt, 2)
                    End With
                    .ToSummaryBand(AmtLine2)

                    '. Market Return         Rs. xxx            Tot MRP      Rs. xxx    Rounded         xxx
                    Dim AmtLine3 = .GetNew()
                    With AmtLine3

                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        ' 40,10,10,25,10 = 95 characters: adjustment title and amount, the MRP
                        ' total, and the round-off amount.
                        .Cols(0).SetColumnAttribs(40, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(25, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = AdjusTitle
                        .Cols(1).Text = .FormatDec(AdjusAmt, 2)
                        .Cols(2).Text = .FormatDec(TotMRPAmt, 2)
                        .Cols(3).Text = "Rounded"
                        .Cols(4).Text = .FormatDec(RndOff, 2)

                    End With
                    .ToSummaryBand(AmtLine3)

                    '. NET                            Rs. xxxxx                 Net xxxx     xxx
                    .ToSummaryBand(.GetLine())
                    Dim Amt4 = .GetNew()
                    With Amt4

                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        ' 58 + 27 + 10 = 95 characters. The wide first column holds NumSpell's
                        ' rendering of the net amount next to the NET figure.
                        .Cols(0).SetColumnAttribs(58, False, 1)
                        .Cols(1).SetColumnAttribs(27, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = .NumSpell(Val(NetAmt))
                        .Cols(1).Text = "NET"
                        .Cols(2).Text = .FormatDec(NetAmt, 2)

                    End With
                    .ToSummaryBand(Amt4)

                    Dim Amt5 = Amt4
                    ' When the print-balance option is on, the party's NetBalance from
                    ' AccLedgerList is combined with ZoneNm. For example, balance 1500 with zone
                    ' "North" gives "Last ledger Balance is 1500 :: North", balance 0 with a zone
                    ' prints just the zone, and neither gives a blank line.
                    If ModuleMain1.oOPTION1.PrintBalanceOnBill Then

                        Dim lastbalnc As Decimal = 0
                        lastbalnc = CType(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString(), eConnString.BussinessOrData), Decimal)

                        If IsDBNull(lastbalnc) Then


                        Else

                            If lastbalnc <> 0 Then
                                lastbalnc = CType(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString(), eConnString.BussinessOrData), Decimal)
                            Else
                                lastbalnc = 0
                            End If

                        End If

                        If lastbalnc = 0 And Len(ZoneNm) > 0 Then

                            Amt5.Cols(0).Text = ZoneNm

                        ElseIf Len(ZoneNm) = 0 And lastbalnc <> 0 Then

                            Amt5.Cols(0).Text = "Last ledger Balance is " & lastbalnc.ToString()

                        ElseIf lastbalnc <> 0 And Len(ZoneNm) > 0 Then

                            Amt5.Cols(0).Text = "Last ledger Balance is " & lastbalnc.ToString() & " :: " & ZoneNm

                        Else
                            Amt5.Cols(0).Text = ""
                        End If


                    Else

                        ' With the option off, only the journal remarks kept in ZoneNm are shown,
                        ' or nothing.
                        If Len(ZoneNm) > 0 Then
                            Amt5.Cols(0).Text = ZoneNm
                        Else
                            Amt5.Cols(0).Text = ""
                        End If

                    End If

                    ' The NET caption and amount cells are blanked so this line carries only the
                    ' balance or zone text.
                    Amt5.Cols(1).Text = ""
                    Amt5.Cols(2).Text = ""
                    .ToSummaryBand(Amt5)

                    'Remarks
                    Dim BillComment = .GetNew()
                    With BillComment
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        ' 60 + 35 = 95 characters: remarks on the left, the "For" signature
                        ' caption with the company name on the right.
                        .Cols(0).SetColumnAttribs(60, True, 1)
                        .Cols(1).SetColumnAttribs(35, True, 1)
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = "Remarks: " + ZoneNm
                        ' A configured bill remark takes precedence. Without one, the last receipt
                        ' found earlier is printed when its amount is above 0, formatted
                        ' day-month-year, followed by that entry's remarks. Otherwise only the
                        ' fixed prefix is printed.
                        If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Soldalix EBA" + ModuleMain1.oOPTION1.billRemarks
                        Else
                            If lastreceiptamt > 0 Then
                                .Cols(0).Text = "Soldalix EBA: Last payment received Rs " + lastreceiptamt.ToString() + "  Date : " + lastreceipt.ToString("dd-MM-yyyy") + " " + lastreceiptDesc
                            Else
                                .Cols(0).Text = "Soldalix EBA"
                            End If

                        End If

                        .Cols(1).Text = "For " + BusinessData.Options.Company.Name

                    End With
                    .ToSummaryBand(BillComment)

                    'Report Name 
                    Dim Rnm = .GetNew()
                    ' Two empty columns of 55 + 40 = 95 characters, queued twice below to add two
                    ' blank lines at the end of the summary.
                    With Rnm
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols(0).SetColumnAttribs(55, True, 1)
                        .Cols(1).SetColumnAttribs(40, True, 1)
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                    End With
                    'Extra blank line
                    .ToSummaryBand(Rnm)


                    .ToSummaryBand(Rnm)


                    ' Closes the table after every row has been queued. If an exception is raised
                    ' earlier, this call is skipped.
                    .TableStop()

                End With

            Catch ex As Exception
                ' Any failure, including a DBNull cast from an empty aggregate or a missing
                ' column, is reported through ShowError, and no bill is produced for this call.
                ShowError(ex)
            End Try

        End Sub

    End Class
End Namespace
