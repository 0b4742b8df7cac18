' Prints one sale bill as a fixed-width dot-matrix table through a DosTable. Header values come
' from the current records of three binding sources: BsMaster for the journal, BsTran for its
' totals, and BsItemLedger, whose current row also carries the customer fields. Item totals,
' discount sums, credit days, the last payment and the ledger balance are read separately from the
' database by journal ID or by the master's CrAccID. Rows go out in print order: a title block and
' company/customer block through ToTable, column headings that are also passed to ToRepeat, one
' row per item line, then the totals, adjustment, net and footer rows through ToSummaryBand, and
' finally TableStop.
Option Explicit On
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.Reports
Imports HisabSys.BusinessData.Options.Company

Namespace HisabGST.oReports
Partial Public Class DOS

    ''' <summary>
    ''' Builds and sends the whole bill for journalID. BsMaster must sit on the journal record
    ''' (CrAccID, dr_amt, voucher_id, journal_dt, journal_remarks) and BsTran on its totals record.
    ''' BsItemLedger must sit on a row with the customer fields, and its DataSource must expose a
    ''' Rows collection; every row in that collection is printed as an item line.
    ''' </summary>
    Public Sub SaleBill9(ByVal journalID As Integer, ByVal BsMaster As System.Windows.Forms.BindingSource, ByVal BsTran As System.Windows.Forms.BindingSource, ByVal BsItemLedger As System.Windows.Forms.BindingSource)
        ' Any exception below jumps straight to ShowError, so nothing after the failing step runs,
        ' TableStop included.
        Try
            Dim oStatus As eRepoStatus = eRepoStatus.NA
            Dim setts As New Reports.tPgSettings
            ' Page setup is fixed for this layout: the HisabBill paper size, the margins below,
            ' and automatic page numbering switched off. The prefix and alignment are still set on
            ' it.
            With setts
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With
            ' The table is titled with the journal ID and printed at 12 characters per inch. All
            ' the column widths below are counted in that pitch.
            With New Reports.DosTable(journalID.ToString(), setts, eDotPitch.CPI12, nCustomRptWidth:=0, nEjector:=0)
                .ShowMarginBoundsInPreview = True
                '---------------------------------------------------------------------
                '...Definition

                Dim RowTemplate = .GetNew()
                With RowTemplate
                    .Text = "Row Template"
                End With
                ' The bold, centred title row is sent once at the top and is also passed to
                ' ToRepeat with the other heading rows.
                Dim NoGSTEduRowTemplate = .GetClone(RowTemplate, "    TAX INVOICE")
                With NoGSTEduRowTemplate
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Bold
                    .SkipFullCompress = True
                End With

                ' oIsOtherState picks the tax split in the totals. False prints CGST and SGST as
                ' two halves; True prints a single IGST figure.
                Dim oIsOtherState As Boolean = False
                Dim TaxableAmt As Decimal
                TaxableAmt = 0

                Dim memoNumber As String = ""
                Dim dateInvoice As String = ""
                Dim dateDue As String = ""

                'Get Credit days
                Dim creditDays As Integer = 0
                ' Credit days come from the N1 column of accDetails for the master's CrAccID. A
                ' missing or empty value goes through Convert.ToString and Val to 0, which makes
                ' the due date equal to the invoice date.
                creditDays = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & CLng(Val(BsMaster.Current("CrAccID").ToString())))))

                ' Without a master row, memo number, dates and TaxableAmt keep their empty or zero
                ' starting values.
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        ' TaxableAmt is the journal's dr_amt. It is printed under "Taxable" in the
                        ' totals, not recomputed from the items.
                        TaxableAmt = BsMaster.Current("dr_amt")
                        memoNumber = BsMaster.Current("voucher_id")
                        dateInvoice = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        ' The due date is the journal date plus creditDays. For example, a journal
                        ' dated on the 1st with 30 credit days shows a due date of the 31st of a
                        ' 31-day month.
                        dateDue = .Tools.DateAny(DateAdd(DateInterval.Day, creditDays, BsMaster.Current("journal_dt")))
                    End If
                End If

                Dim Customer As String = ""
                Dim CustomerAddress As String = ""
                Dim CustomerTin As String = ""
                ' A non-blank phone is appended to the GSTN/PAN line as " Ph : " plus the number.
                ' A blank phone adds nothing.
                CustomerTin = BsItemLedger.Current("Phone").ToString().Trim
                If Len(CustomerTin) > 0 Then
                    CustomerTin = " Ph : " & CustomerTin
                Else
                    CustomerTin = ""
                End If
                Dim GrandTotal, TotalAdd, TotalLess, TotalRoundOff As Decimal
                GrandTotal = 0
                TotalAdd = 0
                TotalLess = 0
                TotalRoundOff = 0
                Dim TotalDesc, AdjDesc As String
                TotalDesc = ""
                AdjDesc = ""

                ' TotalQty is filled from COUNT(ItemID), so the "TotalItem" total is the number of
                ' item lines, not the sum of quantities.
                Dim TotalQty As Integer
                TotalQty = 0
                Dim TotalMRP, TotalDisc, TotalFreeValue, TotalTaxAmt As Decimal
                Dim TotalTradeDiscountAmount, TotalItemDiscountAmount, TotalDiscount As Decimal
                Dim TotalGrossValue, TotalNetValue As Decimal

                TotalMRP = 0
                TotalDisc = 0
                TotalTradeDiscountAmount = 0
                TotalItemDiscountAmount = 0
                TotalDiscount = 0
                TotalFreeValue = 0
                TotalTaxAmt = 0
                TotalGrossValue = 0
                TotalNetValue = 0

                ' OtherState and RegNo come from the item ledger's current row. RegNo is printed
                ' after "DL :" in the customer column.
                oIsOtherState = BsItemLedger.Current("OtherState")
                Customer = BsItemLedger.Current("RegNo").ToString()

                Dim qryTotal As String
                ' The item totals are aggregated in SQL over every itemtran row of this journal.
                ' They are not summed from the item rows looped over below.
                qryTotal = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                Using rdrTotal = DataMaster.oSQL.Run.Reader(qryTotal, eConnString.BussinessOrData)
                    If rdrTotal.HasRows Then
                        ' The aggregate query returns one row, so this loop runs at most once.
                        While rdrTotal.Read()
                            TotalQty = rdrTotal("totCount")
                            TotalMRP = rdrTotal("totMRP")
                            TotalNetValue = rdrTotal("totAmount")
                            TotalGrossValue = rdrTotal("totTrade")
                            TotalDisc = rdrTotal("totED")
                            TotalFreeValue = rdrTotal("totFree")
                            TotalTaxAmt = rdrTotal("totTax")
                        End While
                    End If
                End Using

                ' Each discount sum applies its percent to the bill rate less EDamt, times qty.
                ' For example, idiscPercent 2, billRate 110, EDamt 10 and qty 5 give 2 * 100 * 5 *
                ' 0.01 = 10.
                TotalItemDiscountAmount = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                TotalTradeDiscountAmount = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                ' TotalDiscount is the item and trade discounts combined. It is printed negated in
                ' the Discount cell of the totals.
                TotalDiscount = TotalItemDiscountAmount + TotalTradeDiscountAmount

                Dim TitleAdd As String = "Add"
                Dim TitleLess As String = "Less"
                Dim titleAdjustment As String = ""

                Dim printAccountRemarks As String = ""
                Dim printAccountRoute As String = ""
                Dim AdjAmt As Decimal = 0
                Dim creditDate As Date = Now
                Dim creditAmount As Decimal = 0
                Dim creditRemarks As String = ""

                ' All the BsTran-driven values (grand total, add/less/round-off amounts,
                ' descriptions, route, remarks and last payment) are filled only when BsTran has a
                ' current record. Otherwise they stay at the defaults declared above.
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        GrandTotal = BsTran.Current("GrossAmt")
                        TotalAdd = BsTran.Current("AddAmt")
                        TotalLess = BsTran.Current("LessAmt")
                        TotalRoundOff = BsTran.Current("RoundOffAmt")
                        TotalDesc = BsTran.Current("T1")
                        AdjDesc = BsTran.Current("T11")
                        ' The Add and Less titles are "Add " or "Less " followed by the trimmed
                        ' description. The adjustment title falls back to "Adjustment" when its
                        ' description is blank.
                        TitleAdd = "Add " & BsTran.Current("AddDescription").ToString().Trim
                        TitleLess = "Less " & BsTran.Current("LessDescription").ToString().Trim
                        titleAdjustment = BsTran.Current("AdjDescription").ToString().Trim
                        TitleAdd = IIf(TitleAdd.Length > 0, TitleAdd, "Add")
                        TitleLess = IIf(TitleLess.Length > 0, TitleLess, "Less")
                        titleAdjustment = IIf(titleAdjustment.Length > 0, titleAdjustment, "Adjustment")
                        AdjAmt = BsTran.Current("AdjAmt")
                        printAccountRoute = BsItemLedger.Current("RouteName")
                        printAccountRemarks = BsMaster.Current("journal_remarks")

                        ' Looks up the account's most recent Receive or Journal entry by date. Its
                        ' amount, date and remarks feed the "last payment" footer text only when
                        ' no bill remarks option is set and the amount is above zero.
                        Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & CLng(Val(BsMaster.Current("CrAccID").ToString())) & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dt.Rows.Count > 0 Then
                                creditDate = dt.Rows(0)("journal_dt").ToString
                                creditAmount = Val(dt.Rows(0)("dr_amt").ToString)
                                creditRemarks = dt.Rows(0)("journal_remarks").ToString
                            End If
                        End Using
                    End If
                End If


                'Get GSTIN
                Dim GSTIN As String = ""
                ' GSTIN holds the ledger's CrAcGSTN text. Its trimmed length decides the label
                ' used on the customer TIN line below.
                GSTIN = BsItemLedger.Current("CrAcGSTN").ToString()


                ' Each header row is a parent row with two cloned columns. Widths here are 35 for
                ' the company side and 60 for the customer side, 95 in total, which matches the
                ' sum of every multi-column row below.
                Dim rowGSTbillingname As tDosTbl = .GetClone(RowTemplate, "TITLE2", align:=eHoriAlign.Left)
                Dim rowCompanyName As tDosTbl = .GetClone(RowTemplate)
                Dim rowDateDue As tDosTbl = .GetClone(RowTemplate)
                With rowGSTbillingname
                    .Cols.Add(rowCompanyName)
                    .Cols.Add(rowDateDue)
                    .Cols(0).SetColumnAttribs(35)
                    .Cols(1).SetColumnAttribs(60)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Right
                    .Cols(0).Text = HisabSys.BusinessData.Options.Company.Name
                    ' The right-hand cell combines memo number, invoice date and due date. For
                    ' example, memo 45 gives "Memo No: 45 Date:<invoice> [Due:<due>]".
                    .Cols(1).Text = "Memo No: " & memoNumber & " Date:" & dateInvoice & " [Due:" & dateDue & "]"
                End With

                ' rowGST sets the 45/50 split that rowGSTAdd, rowGSTTIN and rowDL are cloned from.
                ' Those rows only change the two texts.
                Dim rowGST As tDosTbl = .GetClone(RowTemplate, "TITLE3", align:=eHoriAlign.Left)
                Dim rowMemoNo As tDosTbl = .GetClone(RowTemplate)
                Dim rowCust As tDosTbl = .GetClone(RowTemplate)
                With rowGST
                    .Cols.Add(rowMemoNo)
                    .Cols.Add(rowCust)
                    .Cols(0).SetColumnAttribs(45)
                    .Cols(1).SetColumnAttribs(50)
                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address1
                    ' The customer line prints the transaction's T1 text with the route name in
                    ' brackets. The address line below prints its T11 text.
                    .Cols(1).Text = "Customer: " & TotalDesc & " [" & printAccountRoute & "]"
                End With


                Dim rowGSTAdd As tDosTbl = .GetClone(rowGST, "TITLE4", align:=eHoriAlign.Left)
                With rowGSTAdd
                    .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " & AdjDesc
                End With
                Dim rowGSTTIN As tDosTbl = .GetClone(rowGST, "TITLE5", align:=eHoriAlign.Left)
                With rowGSTTIN
                    .Cols(0).Text = HisabSys.BusinessData.Options.Company.tin
                    ' A 15-character trimmed value is labelled GSTN and a 10-character one PAN.
                    ' Any other length, including empty, prints "GSTN : N/A" plus the phone
                    ' suffix.
                    If Len(GSTIN.ToString().Trim()) = 15 Then
                        .Cols(1).Text = "GSTN : " & GSTIN & CustomerTin
                    ElseIf Len(GSTIN.ToString().Trim()) = 10 Then
                        .Cols(1).Text = "PAN : " & GSTIN & CustomerTin
                    Else
                        .Cols(1).Text = "GSTN : N/A" & CustomerTin
                    End If

                End With
                Dim rowDL As tDosTbl = .GetClone(rowGST, "TITLE5", align:=eHoriAlign.Left)
                With rowDL
                    .Cols(0).Text = "DL : " & HisabSys.BusinessData.Options.Company.dl_no
                    .Cols(1).Text = "DL : " & Customer
                End With

                '...Sending Table head to output
                .ToTable(NoGSTEduRowTemplate)

                ' The header block is sent in this fixed order: company name with memo/dates,
                ' address 1 with customer, address 2 with customer address, TIN/GSTN, then DL.
                .ToTable(rowGSTbillingname)
                .ToTable(rowGST)
                .ToTable(rowGSTAdd)
                .ToTable(rowGSTTIN)
                .ToTable(rowDL)
                '...Table Column Heading
                Dim TitleMFG As String = "MFG"
                Dim TitleBatch As String = "Batch"
                Dim TitleExp As String = "Exp"
                Dim TitleDesc As String = "Description & Pack"
                Dim TitleQty As String = "Qty"
                Dim TitleFree As String = "Fr."
                Dim TitleHSN As String = "HSN"
                Dim TitleMRP As String = "MRP"
                Dim TitleRate As String = "Rate"
                Dim TiltleDisc As String = "DISC"
                Dim TitleGST As String = "GST"
                Dim TitleAmt As String = "Amount"

                Dim rows8 As tDosTbl = .GetLine(0, eHoriAlign.Left)
                ' rows9 is the single 12-column layout used for both the heading and every item
                ' line. Its widths 4+10+6+19+7+6+9+8+8+6+4+8 add up to 95. Columns 4 to 11 pass
                ' True as the second argument, as every column of the summary rows does.
                Dim rows9 As tDosTbl = .GetClone(RowTemplate)
                With rows9
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(4)
                    .Cols(1).SetColumnAttribs(10)
                    .Cols(2).SetColumnAttribs(6)
                    .Cols(3).SetColumnAttribs(19)
                    .Cols(4).SetColumnAttribs(7, True)
                    .Cols(5).SetColumnAttribs(6, True)
                    .Cols(6).SetColumnAttribs(9, True)
                    .Cols(7).SetColumnAttribs(8, True)
                    .Cols(8).SetColumnAttribs(8, True)
                    .Cols(9).SetColumnAttribs(6, True)
                    .Cols(10).SetColumnAttribs(4, True)
                    .Cols(11).SetColumnAttribs(8, True)
                    .Cols(0).Text = TitleMFG
                    .Cols(1).Text = TitleBatch
                    .Cols(2).Text = TitleExp
                    .Cols(3).Text = TitleDesc
                    .Cols(4).Text = TitleQty
                    .Cols(5).Text = TitleFree
                    .Cols(6).Text = TitleHSN
                    .Cols(7).Text = TitleMRP
                    .Cols(8).Text = TitleRate
                    .Cols(9).Text = TiltleDisc
                    .Cols(10).Text = TitleGST
                    .Cols(11).Text = TitleAmt
                End With
                ' The column heading is framed by the rows8 line above and below. The same heading
                ' rows, except the TIN and DL lines, are then passed to ToRepeat.
                .ToTable(rows8)
                .ToTable(rows9)
                .ToTable(rows8)
                .ToRepeat(NoGSTEduRowTemplate)
                .ToRepeat(rowGSTbillingname)
                .ToRepeat(rowGST)
                .ToRepeat(rowGSTAdd)
                .ToRepeat(rows8)
                .ToRepeat(rows9)
                .ToRepeat(rows8)

                Dim iLine As Integer = 0
                ' Every row of the item ledger's DataSource becomes one item line. Each line
                ' refills the same rows9 object and sends it with ToTable.
                For Each ln As DataRow In BsItemLedger.DataSource.Rows
                    Dim MFG, batchno, Exp, Desc, Qty, Free, HSN, MRP, Rate, Discount, GST, Amount As String

                    ' Lines with remarks print description and MRP in bold. The else branch is
                    ' needed because rows9 is reused and would otherwise keep the previous line's
                    ' bold setting.
                    If Len(ln("remarks").ToString().Trim()) > 0 Then
                        rows9.Cols(3).EscCode = eEscPrint.Bold
                        rows9.Cols(7).EscCode = eEscPrint.Bold
                    Else
                        rows9.Cols(3).EscCode = eEscPrint.Normal
                        rows9.Cols(7).EscCode = eEscPrint.Normal
                    End If

                    'MFG
                    If Len(ln("MFG").ToString()) > 3 Then
                        MFG = ln("MFG").ToString().Substring(0, 3)
                    Else
                        MFG = ln("MFG").ToString()
                    End If

                    'batchno 
                    batchno = Microsoft.VisualBasic.Right(ln("mybatch").ToString(), 9)

                    'Exp
                    If ln("expdt").ToString() <> "" Then
                        ' An expiry date prints as month/two-digit year. An empty expdt leaves the
                        ' cell blank.
                        Exp = CDate(ln("expdt")).ToString("MM/yy")
                    Else
                        Exp = ""
                    End If

                    ' The item name is cut to 18 characters for the 19-wide description column.
                    If Len(ln("nm").ToString()) > 18 Then
                        Desc = ln("nm").ToString().Substring(0, 18)
                    Else
                        Desc = ln("nm").ToString()
                    End If

                    Qty = .Tools.FormatDec(ln("qty"), 1)

                    ' Free quantity is shown only when above zero, so lines without free goods
                    ' have a blank Fr. cell.
                    If ln("freeqty") > 0 Then
                        Free = .Tools.FormatDec(ln("freeqty"), 1)
                    Else
                        Free = ""
                    End If

                    'HSN
                    If ln("hsn").ToString().Trim() = "" Then
                        HSN = ""
                    Else
                        HSN = ln("hsn").ToString().Trim()
                    End If


                    'MRP
                    MRP = .Tools.FormatDec(ln("mrpall"), 2)

                    'Rate
                    Rate = .Tools.FormatDec(ln("billrate"), 2)

                    'Disc
                    Discount = .Tools.FormatDec((ln("tradediscpercent") + ln("idiscPercent")) * -1, 2)

                    'GST
                    GST = .Tools.FormatDec(ln("taxpercent"), 0)

                    'Amount
                    Amount = .Tools.FormatDec(ln("NetAmt"), 2)

                    ' By this point Discount holds the trade and item discount percents added and
                    ' negated (5 and 2 give -7.00), and GST holds the tax percent with no
                    ' decimals.
                    With rows9
                        .Cols(0).Text = MFG
                        .Cols(1).Text = batchno
                        .Cols(2).Text = Exp
                        .Cols(3).Text = Desc
                        .Cols(4).Text = Qty
                        .Cols(5).Text = Free
                        .Cols(6).Text = HSN
                        .Cols(7).Text = MRP
                        .Cols(8).Text = Rate
                        .Cols(9).Text = Discount
                        .Cols(10).Text = GST
                        .Cols(11).Text = Amount
                    End With
                    .ToTable(rows9)
                Next
                ' The summary band starts with a line row, followed by the totals rows.
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                '...Totals
                Dim rows10 As tDosTbl = .GetNew()
                ' The totals layout has seven columns, five of 10, one of 35 and one of 10, again
                ' 95 wide. The row is filled with titles first, then refilled with values.
                With rows10
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(10, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(5).SetColumnAttribs(35, True)
                    .Cols(6).SetColumnAttribs(10, True)

                    .Cols(0).Text = "TotalItem"
                    .Cols(1).Text = "Taxable"
                    ' The tax heading follows oIsOtherState: CGST and SGST for the same state,
                    ' IGST with an empty fourth cell otherwise.
                    If oIsOtherState = False Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                    End If
                    .Cols(4).Text = "GST"


                    '...Sale
                    .Cols(5).Text = "Amount"
                    ' The heading row already carries the net item amount beside "Amount", so the
                    ' first totals line pairs the headings with that figure.
                    .Cols(6).Text = .FormatDec(TotalNetValue, 2)
                End With
                .ToSummaryBand(rows10)
                ' The same rows10 object is refilled with the values and sent again, giving a
                ' value row under the heading row.
                With rows10
                    .Cols(0).Text = .FormatDec(TotalQty, 0)
                    .Cols(1).Text = .FormatDec(TaxableAmt, 2)
                    If oIsOtherState = False Then
                        ' Within the state, the total tax is split evenly. For example, 180.00 tax
                        ' prints 90.00 under both CGST and SGST, with 180.00 under GST.
                        .Cols(2).Text = .FormatDec(TotalTaxAmt / 2, 2)
                        .Cols(3).Text = .FormatDec(TotalTaxAmt / 2, 2)
                    Else
                        .Cols(2).Text = .FormatDec(TotalTaxAmt, 2)
                        .Cols(3).Text = ""
                    End If
                    .Cols(4).Text = .FormatDec(TotalTaxAmt, 2)
                    ' The last two cells of the value row show the Add title and amount from
                    ' BsTran.
                    .Cols(5).Text = TitleAdd
                    .Cols(6).Text = .FormatDec(TotalAdd, 2)
                End With
                .ToSummaryBand(rows10)

                ' rows11 widths 20+10+20+10+25+10 also make 95. It shows total discount, free
                ' goods value at MRP, and the Less title with its amount.
                Dim rows11 As tDosTbl = .GetNew()
                With rows11
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(20, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(20, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(25, True)
                    .Cols(5).SetColumnAttribs(10, True)
                    .Cols(0).Text = "Discount"
                    ' The combined discount is negated for display, so a discount of 10 shows as
                    ' -10.00.
                    .Cols(1).Text = .FormatDec(TotalDiscount * -1, 2)
                    .Cols(2).Text = "Free"
                    .Cols(3).Text = .FormatDec(TotalFreeValue, 2)
                    .Cols(4).Text = TitleLess
                    .Cols(5).Text = .FormatDec(TotalLess, 2)
                End With
                .ToSummaryBand(rows11)

                ' The adjustment row prints the adjustment title and amount in bold, then the
                ' round-off amount beside "Rounded".
                Dim rowDescRoundOff As tDosTbl = .GetNew
                With rowDescRoundOff
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(50, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(25, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(0).Text = titleAdjustment
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(1).Text = .FormatDec(AdjAmt, 2)

                    .Cols(2).Text = "Rounded"
                    .Cols(3).Text = .FormatDec(TotalRoundOff, 2)
                End With
                .ToSummaryBand(rowDescRoundOff)
                ' A line row separates the adjustment block from the net total.
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                '---------------------------------------
                '...Sale
                Dim rowTotal As tDosTbl = .GetNew
                With rowTotal
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(70)
                    .Cols(1).SetColumnAttribs(15, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    ' The first footer cell combines the print time and .NumSpell of the grand
                    ' total. The NET cell shows BsTran's GrossAmt.
                    .Cols(0).Text = "Print at " & TimeOfDay.ToShortTimeString & "  " & .NumSpell(Val(GrandTotal))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(GrandTotal, 2)
                    'Print date time and letters here
                End With
                .ToSummaryBand(rowTotal)

                ' rowTotal is reused for a second row whose first cell carries the balance and/or
                ' remarks, with the NET cells blanked.
                With rowTotal
                    ' With PrintBalanceOnBill set, the account's NetBalance from AccLedgerList is
                    ' looked up by the master's CrAccID.
                    If oOPTION1.PrintBalanceOnBill Then
                        Dim balance1 As Decimal = 0
                        balance1 = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(Val(BsMaster.Current("CrAccID").ToString())), eConnString.BussinessOrData)
                        If IsDBNull(balance1) = True Then
                        Else
                            If balance1 <> 0 Then
                                balance1 = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(Val(BsMaster.Current("CrAccID").ToString())), eConnString.BussinessOrData)
                            Else
                                balance1 = 0
                            End If
                        End If

                        ' The four cases are: a zero balance with remarks shows only the remarks;
                        ' a nonzero balance without remarks shows only the balance; both show
                        ' "balance :: remarks"; neither leaves the cell empty.
                        If balance1 = 0 And Len(printAccountRemarks) > 0 Then
                            .Cols(0).Text = printAccountRemarks
                        ElseIf Len(printAccountRemarks) = 0 And balance1 <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & balance1.ToString()
                        ElseIf balance1 <> 0 And Len(printAccountRemarks) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & balance1.ToString() & " :: " & printAccountRemarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        ' Without the balance option, only the journal remarks (or nothing) are
                        ' printed.
                        If Len(printAccountRemarks) > 0 Then
                            .Cols(0).Text = printAccountRemarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    End If
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With

                .ToSummaryBand(rowTotal)

                ' The remarks row is 60 wide on the left and 35 on the right. Its right cell
                ' always reads "For " plus the company name.
                Dim rowSaleHead2 As tDosTbl = .GetNew
                With rowSaleHead2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(60, True)
                    .Cols(1).SetColumnAttribs(35, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & printAccountRemarks
                    ' A non-empty billRemarks option replaces the journal remarks text set just
                    ' above.
                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Soldalix EBA" & oOPTION1.billRemarks
                    Else
                        If creditAmount > 0 Then

                            ' Without bill remarks, a last payment above zero is shown with its
                            ' amount, its date as day-month-year, and its remarks.
                            .Cols(0).Text = "Soldalix EBA: Last payment received Rs " & creditAmount.ToString() & "  Date : " & creditDate.ToString("dd-MM-yyyy") & " " & creditRemarks
                        Else
                            .Cols(0).Text = "Soldalix EBA"
                        End If

                    End If
                    .Cols(1).Text = "For " & HisabSys.BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(rowSaleHead2)


                ' The blank two-column row is sent twice, leaving two empty lines at the bottom of
                ' the bill.
                Dim rowSaleHead3 As tDosTbl = .GetNew
                With rowSaleHead3
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(55, True)
                    .Cols(1).SetColumnAttribs(40, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(rowSaleHead3)
                .ToSummaryBand(rowSaleHead3)

                ' TableStop comes after every row has been sent, closing the table that was opened
                ' for this journal.
                .TableStop()
            End With
        Catch ex As Exception
            ' Errors are passed to ShowError instead of being rethrown, so the caller gets no
            ' exception from this method.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
