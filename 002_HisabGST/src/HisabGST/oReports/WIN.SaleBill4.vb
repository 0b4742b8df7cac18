' Lays out an A5 landscape GST sale bill for one journal entry on a WinTable, using a grid of item
' columns 780 units wide. SaleBill4 first reads header values from the current rows of the master,
' transaction and item-ledger binding sources. It then runs SQL totals over the journal's itemtran
' rows and looks up the party's newest Receive or Journal entry. Next it places a title, four
' company and party header rows, a bold bordered column header, one row per item-ledger row, and
' several summary and footer rows. Many cell objects are shared between rows and get new text
' between calls, so the order of ToTable, ToRepeat and ToSummary calls carries meaning.
Imports HisabSys
Imports HisabSys.ModuleSystem
Imports HisabSys.BusinessData
Imports System.Data.SqlClient
Imports HisabSys.DataMaster
Imports System.IO.Compression
Imports HisabSys.Reports

Namespace HisabGST.oReports
    Partial Public Class WIN
#Region " SALE "
        ''' <summary>
        ''' BsMaster and BsTran may be Nothing or empty, and the values taken from them then keep
        ''' their defaults. BsItemLedger has no such guard: it must have a current row and a
        ''' DataSource that exposes a Rows collection of DataRow. xRes starts as eRepoStatus.NA and
        ''' is not reassigned anywhere in this method.
        ''' </summary>
        Public Function SaleBill4(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
            Dim xRes As eRepoStatus = eRepoStatus.NA
            Dim pgsettings As New tPgSettings
            With pgsettings
                ' Page setup is A5 in landscape, with automatic page numbers prefixed "Page :"
                ' that are left off the first page.
                .SetPaper(.Papers.A5)
                .SetMargins(5, 0, 35, 35)
                .PageSettings.Landscape = True
                .AutoPgNo.SwithOn = True
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20
                ' With ClosePreviewAfterPrint set, the preview is expected to close once the bill
                ' has printed.
                .ClosePreviewAfterPrint = True
            End With
            ' The wait-window table built here receives every layout call below through the outer
            ' With, until TableStop ends it.
            Dim tbl As WinTable = New WinTable(pgsettings, 0, WinTable.eWaitWindType.WaitWind)
            With tbl

                ' These defaults stay in place when BsMaster is Nothing or empty: a zero net
                ' receivable and empty voucher, date and remarks text.
                Dim NetReceivable As Decimal = 0
                Dim VoucherNo As String = ""
                Dim JournalDt As String = ""
                Dim JournalRemarks As String = ""
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        ' The master dr_amt is printed later as the value under the Taxable Amt
                        ' caption.
                        NetReceivable = BsMaster.Current("dr_amt")
                        VoucherNo = BsMaster.Current("voucher_id")
                        ' journal_dt passes through Tools.DateAny before it is joined into the
                        ' memo header text.
                        JournalDt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        JournalRemarks = BsMaster.Current.Item("journal_remarks")
                    End If
                End If

                ' These running values are filled from BsTran and the SQL totals. Each keeps its
                ' zero or its default caption when BsTran is Nothing or empty.
                Dim OtherState As Boolean = False
                Dim GrossAmt As Decimal = 0
                Dim AddAmt As Decimal = 0
                Dim LessAmt As Decimal = 0
                Dim RoundOffAmt As Decimal = 0
                Dim TCSamount As Decimal = 0
                Dim T1 As String = ""
                Dim T11 As String = ""
                Dim T12 As String = ""
                Dim ChargeName As String = "Add"
                Dim LessName As String = "Less"
                Dim RouteName As String = ""
                Dim otherRemark As String = "Adjustment"
                Dim PartyGSTN As String = ""
                Dim TotED As Decimal = 0
                Dim TotMRP As Decimal = 0
                Dim TotFree As Decimal = 0
                Dim TotTax As Decimal = 0
                Dim TotTrade As Decimal = 0
                Dim TotAmount As Decimal = 0
                Dim TotalCount As Integer = 0
                Dim TotalDisc1 As Decimal = 0
                Dim TotalDisc2 As Decimal = 0
                Dim TotalDisc As Decimal = 0
                Dim AdjAmt As Decimal = 0
                ' DeliveryTime is inferred as a Date from Now(). It is replaced only when a
                ' Receive or Journal row is found, and it is printed only when that row's amount
                ' is positive, so the Now() value itself never reaches the bill.
                Dim DeliveryTime = Now()
                Dim LastReceive As Decimal = 0
                Dim LastReceiveRemark As String = ""
                '---------------
                PartyGSTN = BsItemLedger.Current("CrAcGSTN").ToString
                OtherState = BsItemLedger.Current("OtherState")
                ' T12 is printed after "DL :" in the party registration cell of the fourth header
                ' row.
                T12 = BsItemLedger.Current("RegNo").ToString
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        ' These amounts come from the current BsTran row. GrossAmt becomes the
                        ' bold NETT (Round) figure and the value spelled out in the footer.
                        GrossAmt = BsTran.Current.Item("GrossAmt")
                        AddAmt = BsTran.Current.Item("AddAmt")
                        LessAmt = BsTran.Current.Item("LessAmt")
                        AdjAmt = BsTran.Current.Item("AdjAmt")
                        RoundOffAmt = BsTran.Current.Item("RoundOffAmt")
                        T1 = BsTran.Current.Item("T1") 'Delivery At
                        T11 = BsTran.Current.Item("T11") 'PO NO
                        ' A DBNull TCSamount is mapped to 0 instead of being converted.
                        If IsDBNull(BsTran.Current.Item("TCSamount")) = True Then
                            TCSamount = 0
                        Else
                            TCSamount = BsTran.Current.Item("TCSamount")
                        End If
                        ' A single query over this journal's itemtran rows returns the line count,
                        ' the MRP value of the total quantity, the summed NetAmt, the trade value
                        ' at billRate, the ED value, the MRP value of the free quantity and the
                        ' tax. For example, two rows with mrpall 50, totqty 12 and freeqty 2 give
                        ' totMRP 1200 and totFree 200.
                        Dim sq As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                        ' The reader opens on the business connection and is disposed at End
                        ' Using.
                        Using dr = oSQL.Run.Reader(sq, eConnString.Bussiness)
                            If dr.HasRows = True Then
                                ' An aggregate query without GROUP BY returns a single row, so
                                ' this loop body runs once.
                                While dr.Read
                                    TotalCount = dr("totCount")
                                    TotMRP = dr("totMRP")
                                    TotAmount = dr("totAmount")
                                    TotTrade = dr("totTrade")
                                    TotED = dr("totED")
                                    TotFree = dr("totFree")
                                    TotTax = dr("totTax")
                                End While
                            End If
                        End Using

                        ' Each discount is a percentage of billRate minus EDamt, multiplied by
                        ' qty. For idiscPercent 10, billRate 110, EDamt 10 and qty 5, the row adds
                        ' 10*100*5*0.01 = 50. The two sums are added together, and only the
                        ' absolute value of that total is printed.
                        TotalDisc1 = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                        TotalDisc2 = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                        TotalDisc = TotalDisc1 + TotalDisc2

                        ' Each caption joins a fixed word to the trimmed description, so an
                        ' AddDescription of "Freight" becomes "Add Freight". otherRemark falls
                        ' back to "Adjustment" when AdjDescription trims to nothing.
                        ChargeName = "Add " & BsTran.Current.Item("AddDescription").ToString.Trim
                        LessName = "Less " & BsTran.Current.Item("LessDescription").ToString.Trim
                        otherRemark = BsTran.Current.Item("AdjDescription").ToString.Trim
                        ChargeName = IIf(ChargeName.Length > 0, ChargeName, "Add")
                        LessName = IIf(LessName.Length > 0, LessName, "Less")
                        otherRemark = IIf(otherRemark.Length > 0, otherRemark, "Adjustment")

                        ' RouteName appears in brackets after T11 in the third header row.
                        RouteName = BsItemLedger.Current.Item("RouteName").ToString
                        ' This finds the party's newest Receive or Journal entry, ordered by
                        ' journal_dt descending, when there is a master row.
                        If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                        ' This lookup runs only inside the BsTran branch. When BsTran is Nothing
                        ' or empty, LastReceive stays 0 and the footer cannot show a last payment.
                        Using xOpen = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If xOpen.Rows.Count > 0 Then
                                ' The journal_dt text is converted back to a Date on assignment.
                                ' Val turns an empty or non-numeric dr_amt into 0, and a 0 hides
                                ' the last payment text in the footer.
                                DeliveryTime = xOpen.Rows(0).Item("journal_dt").ToString
                                LastReceive = Val(xOpen.Rows(0).Item("dr_amt").ToString)
                                LastReceiveRemark = xOpen.Rows(0).Item("journal_remarks").ToString
                            End If
                        End Using
                        End If
                    End If
                End If
                '-----------------------------------------------------------------------

                Dim xFont = New Font("Arial", 9, FontStyle.Regular)
                ' xFont11Bold is derived from the 9-point Arial base font with a size argument of
                ' 11, and it is used only for the TAX INVOICE title.
                Dim xFont11Bold = .Font2Font(xFont, 11)

                '----------------------------------------
                Dim invoice As tDocuTbl = .GetNew
                With invoice
                    ' The title cell is 80 wide and centred. It is placed alone as the first table
                    ' row and is passed to ToRepeat again later.
                    .Text = "TAX INVOICE"
                    .Font = xFont11Bold
                    .Color = Color.Black
                    .Width = 80
                    .Align = eHoriAlign.Center
                End With
                ' Thirteen of these cells are the template columns of the item grid. Their widths
                ' add up to 780 (40+90+40+50+175+45+35+55+55+35+35+55+70), the same total every
                ' summary row is sized to. H1 is not a grid column; it returns later as a blank
                ' spacer.
                Dim mfg As tDocuTbl = .GetNew
                Dim batch As tDocuTbl = .GetNew
                Dim exp As tDocuTbl = .GetNew
                Dim hsn As tDocuTbl = .GetNew
                Dim name As tDocuTbl = .GetNew
                Dim qty As tDocuTbl = .GetNew
                Dim Fqty As tDocuTbl = .GetNew
                Dim mrp As tDocuTbl = .GetNew
                Dim rate As tDocuTbl = .GetNew
                Dim Disc As tDocuTbl = .GetNew
                Dim GST As tDocuTbl = .GetNew
                Dim total As tDocuTbl = .GetNew
                Dim amount As tDocuTbl = .GetNew
                Dim TrRemarks As tDocuTbl = .GetNew
                Dim H1 As tDocuTbl = .GetNew
                With mfg
                    .Text = "MFG"
                    .Font = xFont
                    .Color = Color.Black
                    .Width = 40
                End With
                With batch
                    .Text = "Batch"
                    .Font = xFont
                    .Color = Color.Black
                    .Width = 90
                End With
                With exp
                    .Text = "Exp"
                    .Font = xFont
                    .Width = 40
                End With
                With hsn
                    .Text = "HSN"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 50
                End With
                With name
                    .Text = "  Description"
                    ' The Description column has its own 8-point font, which the item loop
                    ' replaces for each item to show underline or bold.
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .Color = Color.Black
                    .Width = 175
                End With
                With qty
                    .Text = "Qty."
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 45
                End With
                With Fqty
                    .Text = "Fr."
                    .Font = xFont
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Width = 35
                End With
                With mrp
                    .Text = "MRP"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With
                With rate
                    .Text = "Rate"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With
                With Disc
                    .Text = "Dis"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 35
                End With
                With GST
                    .Text = "GST"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 35
                End With
                ' The Nett column shows the per-unit net rate computed in the loop, and the Amount
                ' column shows the row's NetAmt.
                With total
                    .Text = "Nett"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With
                With amount
                    .Text = "Amount"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 70
                End With
                With TrRemarks
                    .Text = "Rem"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 20
                End With
                ' H1 appears in neither the column header nor the item rows. Its text and width
                ' are reset before it becomes a spacer in the summary rows.
                With H1
                    .Text = "H1"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 20
                End With
                '----------------------------------------

                Dim tblHead As tDocuTbl = .GetNew
                ' tblHead fixes the column order that every item row repeats, so Cols(0) to
                ' Cols(12) below always mean MFG through Amount.
                With tblHead
                    .Cols.Add(mfg)
                    .Cols.Add(batch)
                    .Cols.Add(exp)
                    .Cols.Add(hsn)
                    .Cols.Add(name)
                    .Cols.Add(qty)
                    .Cols.Add(Fqty)
                    .Cols.Add(mrp)
                    .Cols.Add(rate)
                    .Cols.Add(Disc)
                    .Cols.Add(GST)
                    .Cols.Add(total)
                    .Cols.Add(amount)
                End With
                '----------------------------

                Dim nametable As tDocuTbl = .GetNew
                ' There are four two-cell header rows, each pairing a 400-wide company cell with a
                ' 100-wide cell. The pairs are: name with memo number and date, Address1 with T1,
                ' Address2 with T11 and route, and company GSTN and DL with the party's GSTN or
                ' PAN.
                Dim PanCardNo As tDocuTbl = .GetNew
                Dim nametable2 As tDocuTbl = .GetNew
                Dim pageHead3 As tDocuTbl = .GetNew
                Dim pageHead As tDocuTbl = .GetNew
                Dim VoucherIDNo As tDocuTbl = .GetNew
                Dim pageHead1 As tDocuTbl = .GetNew
                Dim WinDlg As tDocuTbl = .GetNew
                Dim pageHead2 As tDocuTbl = .GetNew
                Dim pageHead2_1 As tDocuTbl = .GetNew
                Dim GSTIN As tDocuTbl = .GetNew
                Dim GSTIN1 As tDocuTbl = .GetNew
                With pageHead
                    .Text = BusinessData.Options.Company.Name
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With VoucherIDNo
                    ' VoucherNo and JournalDt are empty strings when BsMaster had no row, and only
                    ' the labels then print.
                    .Text = "Memo No. " & VoucherNo & "  Memo Date : " & JournalDt
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With nametable
                    .Cols.Add(pageHead)
                    .Cols.Add(VoucherIDNo)
                End With
                With pageHead1
                    .Text = BusinessData.Options.Company.Address1
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With WinDlg
                    ' T1 comes from the current BsTran row and is printed in bold 11-point text
                    ' beside Address1.
                    .Text = T1
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With PanCardNo
                    .Cols.Add(pageHead1)
                    .Cols.Add(WinDlg)
                End With
                With pageHead2
                    .Text = BusinessData.Options.Company.Address2
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With pageHead2_1
                    ' An empty T11 still prints " [Route : ...]", with a leading space, and an
                    ' empty route prints "[Route : ]".
                    .Text = T11 & " [Route : " & RouteName & "]"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With nametable2
                    .Cols.Add(pageHead2)
                    .Cols.Add(pageHead2_1)
                End With
                With GSTIN
                    ' The company GSTN and DL number come from BusinessData.Options.Company, the
                    ' same source as the name and address lines.
                    .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With GSTIN1
                    ' The party value is classified by trimmed length alone. 15 characters are
                    ' labelled GSTN, 10 are labelled PAN, and any other length prints GSTN : N/A.
                    ' The text printed is the untrimmed value.
                    If Len(PartyGSTN.ToString.Trim) = 15 Then
                        .Text = "GSTN : " & PartyGSTN & " ::  DL : " & T12
                    ElseIf Len(PartyGSTN.ToString.Trim) = 10 Then
                        .Text = "PAN : " & PartyGSTN & " ::  DL : " & T12
                    Else
                        .Text = "GSTN : N/A ::  DL : " & T12
                    End If
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With pageHead3
                    .Cols.Add(GSTIN)
                    .Cols.Add(GSTIN1)
                End With

                ' The header rows are placed in this order. The same objects are later passed to
                ' ToRepeat in the same order, followed by the bold column header.
                .ToTable(invoice, 0)

                .ToTable(nametable, 0)
                .ToTable(PanCardNo, 0)
                .ToTable(nametable2, 0)
                .ToTable(pageHead3, 0)

                ' The clone is the column header that is actually shown. Bold font and
                ' left-top-right borders are set on its 13 columns by index, so adding or removing
                ' a grid column means changing these indices and the row code together.
                Dim tblHeadClone As tDocuTbl = .GetClone(tblHead)
                Dim xFontBold = .Font2Font(xFont, FontStyle.Bold)
                With tblHeadClone
                    .Cols(0).Font = xFontBold
                    .Cols(1).Font = xFontBold
                    .Cols(2).Font = xFontBold
                    .Cols(3).Font = xFontBold
                    .Cols(4).Font = xFontBold
                    .Cols(5).Font = xFontBold
                    .Cols(6).Font = xFontBold
                    .Cols(7).Font = xFontBold
                    .Cols(8).Font = xFontBold
                    .Cols(9).Font = xFontBold
                    .Cols(10).Font = xFontBold
                    .Cols(11).Font = xFontBold
                    .Cols(12).Font = xFontBold
                End With
                With tblHeadClone
                    .Cols(0).CellBorder = eCellBorder.LeftTopRight
                    .Cols(1).CellBorder = eCellBorder.LeftTopRight
                    .Cols(2).CellBorder = eCellBorder.LeftTopRight
                    .Cols(3).CellBorder = eCellBorder.LeftTopRight
                    .Cols(4).CellBorder = eCellBorder.LeftTopRight
                    .Cols(5).CellBorder = eCellBorder.LeftTopRight
                    .Cols(6).CellBorder = eCellBorder.LeftTopRight
                    .Cols(7).CellBorder = eCellBorder.LeftTopRight
                    .Cols(8).CellBorder = eCellBorder.LeftTopRight
                    .Cols(9).CellBorder = eCellBorder.LeftTopRight
                    .Cols(10).CellBorder = eCellBorder.LeftTopRight
                    .Cols(11).CellBorder = eCellBorder.LeftTopRight
                    .Cols(12).CellBorder = eCellBorder.LeftTopRight
                End With
                .ToTable(tblHeadClone, 0)
                ' ToRepeat receives the six rows placed above, in their placement order.
                .ToRepeat(invoice)
                .ToRepeat(nametable)
                .ToRepeat(PanCardNo)
                .ToRepeat(nametable2)
                .ToRepeat(pageHead3)
                .ToRepeat(tblHeadClone)

                ' The loop covers every row of the item-ledger DataSource, not only the current
                ' one. DataSource is late bound here, so it must expose Rows.
                For Each rw As DataRow In BsItemLedger.DataSource.Rows
                    Dim mfg1 As String
                    ' MFG text longer than 3 characters keeps only its first 3; shorter text is
                    ' printed as it is.
                    If Len(rw.Item("MFG").ToString) > 3 Then
                        mfg1 = rw.Item("MFG").ToString.Substring(0, 3)
                    Else
                        mfg1 = rw.Item("MFG").ToString
                    End If
                    ' The batch is trimmed and passed to ModuleSystem.Left with 11. The same
                    ' helper is used for HSN with 6 and for the item name with 23, or 20 when a
                    ' drug type is present.
                    Dim batch1 As String = ModuleSystem.Left(rw.Item("mybatch").ToString.Trim, 11)
                    Dim exp1 As String
                    ' An empty expdt leaves the Exp column blank. Otherwise the value must convert
                    ' with CDate, and it prints as a two-digit month and a two-digit year.
                    If rw.Item("expdt").ToString <> "" Then
                        exp1 = CDate(rw.Item("expdt")).ToString("MM/yy")
                    Else
                        exp1 = ""
                    End If
                    Dim hsn1 As String
                    If rw.Item("HSN").ToString.Trim = "" Then
                        hsn1 = ""
                    Else
                        hsn1 = ModuleSystem.Left(rw.Item("hsn").ToString.Trim, 6)
                    End If
                    Dim name1 As String = "  " & ModuleSystem.Left(rw.Item("nm").ToString, 23)
                    ' Quantities are formatted with 1 decimal, while MRP and bill rate use 2.
                    Dim qty1 As String = .FormatDec(rw.Item("qty"), 1)
                    Dim freeqty1 As String = .FormatDec(rw.Item("freeqty"), 1)
                    Dim mrp1 As String = .FormatDec(rw.Item("mrpall"), 2)
                    Dim billrate1 As String = .FormatDec(rw.Item("billrate"), 2)
                    ' The two discount percentages are added as absolute values. A trade discount
                    ' of -5 and an item discount of 2 therefore show as 7.0.
                    Dim Disc1 As String = .FormatDec(Math.Abs(rw.Item("tradediscpercent")) + Math.Abs(rw.Item("idiscPercent")), 1)
                    ' The GST percent prints with no decimals, which matches DecPlace 0 on that
                    ' column below.
                    Dim gst1 As String = .FormatDec(rw.Item("taxpercent"), 0)
                    Dim rate1 As String
                    ' The net rate spreads NetAmt over the paid plus free quantity. NetAmt 1000
                    ' with qty 9 and freeqty 1 gives 100.00, which is below billRate whenever
                    ' goods are free. A NetAmt that is zero or negative, or a total quantity of
                    ' zero, prints "0", and the division is skipped.
                    If rw.Item("NetAmt") > 0 And (rw.Item("qty") + rw.Item("freeqty")) > 0 Then
                        rate1 = .Tools.FormatDec(rw.Item("NetAmt") / (rw.Item("qty") + rw.Item("freeqty")), 2)
                    Else
                        rate1 = "0"
                    End If
                    Dim total1 As String = .FormatDec(rw.Item("NetAmt"), 2)
                    Dim remarks As String = rw.Item("remarks").ToString.Trim
                    Dim DrugType As String = rw.Item("DrugType").ToString.Trim
                    ' name and mrp are the shared template cells, so their font is set again for
                    ' every item: underlined when the item has remarks, regular otherwise. This
                    ' happens before the row is built from them.
                    If Len(remarks) > 0 Then
                        name.Font = New Font("Arial", 8, FontStyle.Underline)
                        mrp.Font = New Font("Arial", 9, FontStyle.Underline)
                    Else
                        name.Font = New Font("Arial", 8, FontStyle.Regular)
                        mrp.Font = New Font("Arial", 9, FontStyle.Regular)
                    End If
                    ' A drug type shortens the name to 20 characters and appends the first two
                    ' characters of DrugType in brackets, as in "  Abcdef(XY)". It also makes the
                    ' description bold, replacing the underlined font chosen above. The separate
                    ' Underline flag set below still follows the remarks.
                    If Len(DrugType) > 0 Then
                        name1 = "  " & ModuleSystem.Left(rw.Item("nm").ToString, 20) & "(" & ModuleSystem.Left(rw.Item("DrugType").ToString, 2) & ")"
                        name.Font = New Font("Arial", 8, FontStyle.Bold)
                    End If
                    ' Each item row is a new table built from the 13 template cells in header
                    ' order. Its texts are then set by index, so index n always lines up with
                    ' header column n.
                    Dim row As tDocuTbl = .GetNew
                    With row
                        .Cols.Add(mfg)
                        .Cols.Add(batch)
                        .Cols.Add(exp)
                        .Cols.Add(hsn)
                        .Cols.Add(name)
                        .Cols.Add(qty)
                        .Cols.Add(Fqty)
                        .Cols.Add(mrp)
                        .Cols.Add(rate)
                        .Cols.Add(Disc)
                        .Cols.Add(GST)
                        .Cols.Add(total)
                        .Cols.Add(amount)
                    End With
                    With row
                        .Cols(0).Text = mfg1
                        .Cols(1).Text = batch1
                        ' SkipAsNumber is set on the batch cell so that a batch made of digits is
                        ' kept as plain text.
                        .Cols(1).SkipAsNumber = True
                        If Len(remarks) > 0 Then
                            ' The Underline flags on Description and MRP mark items that carry
                            ' remarks, in step with the fonts chosen above.
                            .Cols(4).Underline = True
                        Else
                            .Cols(4).Underline = False
                        End If
                        .Cols(2).Text = exp1
                        .Cols(3).Text = hsn1
                        ' DecPlace on HSN (0), discount (1) and GST (0) matches the decimals
                        ' already used to format those texts.
                        .Cols(3).DecPlace = 0
                        .Cols(4).Text = name1
                        .Cols(5).Text = qty1
                        .Cols(6).Text = freeqty1
                        If Len(remarks) > 0 Then
                            .Cols(7).Underline = True
                        Else
                            .Cols(7).Underline = False
                        End If
                        .Cols(7).Text = mrp1
                        .Cols(8).Text = billrate1
                        .Cols(9).Text = Disc1
                        .Cols(9).DecPlace = 1
                        .Cols(10).Text = gst1
                        .Cols(10).DecPlace = 0
                        .Cols(11).Text = rate1
                        .Cols(12).Text = total1
                    End With
                    ' Each row is added to the table body as soon as it is built, in DataSource
                    ' order.
                    .ToTable(row, 0)
                Next

                ' In the summary block, totalTax and totalTax1 share the same eight cell objects.
                ' The first row shows captions and the second shows values, and each row goes to
                ' ToSummary right after its texts are set. The widths again total 780: five cells
                ' of 90, the 90-wide H1 spacer, 160 and 80.
                Dim Nettamount As tDocuTbl = .GetNew
                Dim TotalTaxableAmount As tDocuTbl = .GetNew
                Dim TotalCGST As tDocuTbl = .GetNew
                Dim TotalSGST As tDocuTbl = .GetNew
                Dim TotalIGST As tDocuTbl = .GetNew
                Dim Netamt As tDocuTbl = .GetNew
                Dim TotalInvoiceValue As tDocuTbl = .GetNew

                With Nettamount
                    .Text = "Tot Items"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With TotalTaxableAmount
                    .Text = "Taxable Amt"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                ' These caption texts are placeholders. The final captions, including the
                ' CGST/SGST or IGST choice, are written just before ToSummary.
                With TotalCGST
                    .Text = "Tot ED"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With TotalSGST
                    .Text = "Tot Free"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With TotalIGST
                    .Text = "Tot GST"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                ' H1 becomes an empty 90-wide spacer between the tax totals and the gross-total
                ' caption in both rows.
                With H1
                    .Text = ""
                    .Width = 90
                End With
                With Netamt
                    .Text = "Gross Total"
                    .Align = eHoriAlign.Right
                    .Width = 160
                End With
                With TotalInvoiceValue
                    ' tbl.FormatDec is written out in full because, inside the With on this cell,
                    ' a bare .FormatDec binds to the cell itself. This TotTrade text is replaced
                    ' by TotAmount before the row is handed over.
                    .Text = tbl.FormatDec(TotTrade, 2)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With
                Dim totalTax As tDocuTbl = .GetNew
                With totalTax
                    .Cols.Add(Nettamount)
                    .Cols.Add(TotalTaxableAmount)
                    .Cols.Add(TotalCGST)
                    .Cols.Add(TotalSGST)
                    .Cols.Add(TotalIGST)
                    .Cols.Add(H1)
                    .Cols.Add(Netamt)
                    .Cols.Add(TotalInvoiceValue)
                End With

                With totalTax
                    ' Left borders are set only on the caption row; the value row uses none.
                    .Cols(0).CellBorder = eCellBorder.Left
                    .Cols(1).CellBorder = eCellBorder.Left
                    .Cols(2).CellBorder = eCellBorder.Left
                    .Cols(3).CellBorder = eCellBorder.Left
                    .Cols(4).CellBorder = eCellBorder.Left
                    .Cols(5).CellBorder = eCellBorder.Left
                    .Cols(6).CellBorder = eCellBorder.Left
                    .Cols(7).CellBorder = eCellBorder.Left
                End With

                Nettamount.Text = .GetCasing("Tot Items", eStrngCase.Proper)
                TotalTaxableAmount.Text = .GetCasing("Taxable AMT", eStrngCase.Proper)
                ' Within the state, the tax labels are Tot CGST and Tot SGST. For another state,
                ' the first label becomes Tot IGST and the second cell is left blank.
                If OtherState = False Then
                    TotalCGST.Text = "Tot CGST"
                    TotalSGST.Text = "Tot SGST"
                Else
                    TotalCGST.Text = "Tot IGST"
                    TotalSGST.Text = ""
                End If
                TotalIGST.Text = "Tot GST"
                Netamt.Text = .GetCasing("Gross Total", eStrngCase.Proper)
                ' Gross Total shows TotAmount, the summed NetAmt of all item lines.
                TotalInvoiceValue.Text = tbl.FormatDec(TotAmount, 2)

                ' The caption row must be handed over before the shared cells are rewritten with
                ' the values below.
                .ToSummary(totalTax)
                '----------------------------------------------------------
                Dim totalTax1 As tDocuTbl = .GetNew
                With totalTax1
                    .Cols.Add(Nettamount)
                    .Cols.Add(TotalTaxableAmount)
                    .Cols.Add(TotalCGST)
                    .Cols.Add(TotalSGST)
                    .Cols.Add(TotalIGST)
                    .Cols.Add(H1)
                    .Cols.Add(Netamt)
                    .Cols.Add(TotalInvoiceValue)
                End With
                With totalTax1
                    .Cols(0).CellBorder = eCellBorder.None
                    .Cols(1).CellBorder = eCellBorder.None
                    .Cols(2).CellBorder = eCellBorder.None
                    .Cols(3).CellBorder = eCellBorder.None
                    .Cols(4).CellBorder = eCellBorder.None
                    .Cols(5).CellBorder = eCellBorder.None
                    .Cols(6).CellBorder = eCellBorder.None
                    .Cols(7).CellBorder = eCellBorder.None
                End With

                ' The item count and the master dr_amt fill the first two value cells.
                Nettamount.Text = .FormatDec(TotalCount, 0)
                TotalTaxableAmount.Text = .FormatDec(NetReceivable, 2)

                ' Intra-state tax is halved: TotTax 180 prints 90.00 as CGST and 90.00 as SGST.
                ' Another state prints 180.00 once, as IGST. Tot GST always shows the full 180.00.
                If OtherState = False Then
                    TotalCGST.Text = .FormatDec(TotTax / 2, 2)
                    TotalSGST.Text = .FormatDec(TotTax / 2, 2)
                Else
                    TotalCGST.Text = .FormatDec(TotTax, 2)
                    TotalSGST.Text = ""
                End If

                TotalIGST.Text = .FormatDec(TotTax, 2)

                ' The cell that held the Gross Total caption now carries the Add charge name, and
                ' AddAmt sits in the value column below the gross total.
                Netamt.Text = .GetCasing(ChargeName, eStrngCase.Proper)

                TotalInvoiceValue.Text = .FormatDec(AddAmt, 2)

                .ToSummary(totalTax1)
                '----------------------------------------------------------
                Dim TotalFreeQty As tDocuTbl = .GetNew
                Dim TotFreeQty As tDocuTbl = .GetNew
                Dim TotDiscCaption As tDocuTbl = .GetNew
                Dim TotDiscValue As tDocuTbl = .GetNew
                Dim TotMRPCaption As tDocuTbl = .GetNew
                Dim eLess As tDocuTbl = .GetNew
                Dim LessAmount As tDocuTbl = .GetNew
                Dim AdjValue As tDocuTbl = .GetNew

                With TotalFreeQty
                    .Text = "Tot Free"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With TotFreeQty
                    ' Inside these With blocks, .FormatDec and .GetCasing bind to the cell being
                    ' set up, not to tbl.
                    .Text = .FormatDec(TotFree, 2)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With TotDiscCaption
                    .Text = "Tot Discount"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With TotDiscValue
                    ' Only the size of TotalDisc is shown, so the sign of the summed percentages
                    ' does not print.
                    .Text = .FormatDec(Math.Abs(TotalDisc), 2)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With TotMRPCaption
                    .Text = "Total MRP"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With eLess
                    .Text = .GetCasing(LessName, eStrngCase.Proper)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 250
                End With
                With LessAmount
                    ' LessAmt is shown under the Less caption, in the same 80-wide last column
                    ' that holds AddAmt in the row above.
                    .Text = .FormatDec(LessAmt, 2)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With

                Dim eTotalless As tDocuTbl = .GetNew
                With eTotalless
                    .Cols.Add(TotalFreeQty)
                    .Cols.Add(TotFreeQty)
                    .Cols.Add(TotDiscCaption)
                    .Cols.Add(TotDiscValue)
                    .Cols.Add(TotMRPCaption)
                    .Cols.Add(eLess)
                    .Cols.Add(LessAmount)
                End With
                .ToSummary(eTotalless)

                ' eTotalless1 lines up with the previous row. AdjCaption (270) plus AdjValue (90)
                ' end at 360, so ValueForSpac fills 360 to 450, directly below the Total MRP
                ' caption. Round Off then takes the 250-wide slot, and its value takes the last
                ' 80.
                Dim AdjCaption As tDocuTbl = .GetNew
                Dim ValueForSpac As tDocuTbl = .GetNew
                Dim EmtyNothing As tDocuTbl = .GetNew
                Dim RoundValue As tDocuTbl = .GetNew
                '---------------------------------Adjument and round---------------

                With AdjCaption
                    ' The texts set in these With blocks are placeholders. They are replaced by
                    ' the adjustment name and amount, TotMRP, Round Off and RoundOffAmt just
                    ' before ToSummary.
                    .Text = "Adjustment"
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 270
                End With
                With AdjValue
                    .Text = .FormatDec(Math.Abs(TotalDisc), 2)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With ValueForSpac
                    .Text = .FormatDec(TotMRP, 2)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With EmtyNothing
                    .Text = .GetCasing(LessName, eStrngCase.Proper)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 250
                End With
                With RoundValue
                    .Text = .FormatDec(LessAmt, 2)
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With
                Dim eTotalless1 As tDocuTbl = .GetNew
                With eTotalless1
                    .Cols.Add(AdjCaption)
                    .Cols.Add(AdjValue)
                    .Cols.Add(ValueForSpac)
                    .Cols.Add(EmtyNothing)
                    .Cols.Add(RoundValue)
                End With
                ' otherRemark, taken from AdjDescription or the Adjustment default, becomes the
                ' caption of the adjustment amount.
                AdjCaption.Text = .GetCasing(otherRemark, eStrngCase.Proper)

                AdjValue.Text = .FormatDec(AdjAmt, 2) 'Adjustment Value

                ValueForSpac.Text = .FormatDec(TotMRP, 2)
                EmtyNothing.Text = "Round Off"
                RoundValue.Text = .FormatDec(RoundOffAmt, 2)

                ' This row is handed over before TotDiscCaption is changed again for the final
                ' totals row.
                .ToSummary(eTotalless1)

                ' TotDiscCaption was already passed to ToSummary in eTotalless. Here it is
                ' cleared, widened to 600 and left aligned so it can carry the remarks or balance
                ' text in the final totals row.
                With TotDiscCaption
                    .Text = ""
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 600
                End With

                '----
                '----
                Dim LastPayment As Decimal
                ' With PrintBalanceOnBill on, the party's NetBalance is read from AccLedgerList by
                ' CrAccID. This path reads BsMaster.Current without a guard, so a master row is
                ' required.
                If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
                    'Last ledger balance
                    LastPayment = 0
                    LastPayment = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                    If IsDBNull(LastPayment) Then
                    Else
                        If LastPayment <> 0 Then
                            LastPayment = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                        Else
                            LastPayment = 0
                        End If
                    End If
                    ' Zero balance with remarks shows the remarks alone. A nonzero balance without
                    ' remarks shows "Last ledger Balance is" and the amount with 2 decimals. Both
                    ' together are joined with " :: ". Neither leaves the empty text set above.
                    If LastPayment = 0 And Len(JournalRemarks) > 0 Then
                        TotDiscCaption.Text = JournalRemarks
                    ElseIf Len(JournalRemarks) = 0 And LastPayment <> 0 Then
                        TotDiscCaption.Text = "Last ledger Balance is " & .FormatDec(LastPayment, 2).ToString
                    ElseIf LastPayment <> 0 And Len(JournalRemarks) > 0 Then
                        TotDiscCaption.Text = "Last ledger Balance is " & .FormatDec(LastPayment, 2).ToString & " :: " & JournalRemarks
                    End If
                Else
                    ' With the option off, only the journal remarks can appear in this cell.
                    If Len(JournalRemarks) > 0 Then
                        TotDiscCaption.Text = JournalRemarks
                    Else
                        TotDiscCaption.Text = ""
                    End If
                End If
                '----
                '----
                TotMRPCaption.Width = 100
                ' The final totals row shows the NETT (Round) caption and GrossAmt in bold, in the
                ' 250-wide eLess cell. That cell is reused from the third row after the third row
                ' was handed over.
                TotMRPCaption.Text = "NETT (Round)"
                eLess.Text = .FormatDec(GrossAmt, 2)
                eLess.Bold = True

                Dim totaltable1 As tDocuTbl = .GetNew
                With totaltable1
                    .Cols.Add(TotDiscCaption)
                    .Cols.Add(TotMRPCaption)
                    .Cols.Add(eLess)
                End With
                .ToSummary(totaltable1)


                Dim footNextAmt As tDocuTbl = .GetNew
                Dim footEOE As tDocuTbl = .GetNew
                Dim footSpace As tDocuTbl = .GetNew
                With footNextAmt
                    ' Here .NumSpell is the cell's member. It receives GrossAmt, the same figure
                    ' printed as NETT (Round).
                    .Text = .NumSpell(Val(GrossAmt))
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 445
                End With
                With footEOE
                    .Text = "E. & O. E."
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 65
                End With
                With footSpace
                    ' Five spaces are appended to the company name, so the right-aligned signature
                    ' text does not end flush at the edge.
                    .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                End With

                Dim footTable As tDocuTbl = .GetNew
                With footTable
                    .Cols.Add(footNextAmt)
                    .Cols.Add(footEOE)
                    .Cols.Add(footSpace)
                End With

                .ToSummary(footTable)

                Dim UniLine As tDocuTbl = .GetNew
                With UniLine
                    ' A configured billRemarks comes first. Otherwise a positive LastReceive adds
                    ' the last payment amount, its date as dd-MM-yyyy and its remarks. Failing
                    ' both, only the fixed bracketed prefix prints.
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Text = "[Powered by Soldalix] :: " & ModuleMain1.oOPTION1.billRemarks
                    Else
                        If LastReceive > 0 Then
                            ' LastReceive uses plain ToString rather than FormatDec, so an amount
                            ' of 500 prints as 500, not 500.00.
                            .Text = "[Powered by Soldalix] :: Last payment received " & .RsSymbol.ToString & " " & LastReceive.ToString & "  Date : " & DeliveryTime.ToString("dd-MM-yyyy") & " " & LastReceiveRemark
                        Else
                            .Text = "[Powered by Soldalix]"
                        End If
                    End If
                    .Font = xFont
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 700
                End With
                Dim UniLineTBLE As tDocuTbl = .GetNew
                With UniLineTBLE
                    ' The footer line is a single 700-wide cell placed as the last summary row.
                    .Cols.Add(UniLine)
                End With
                .ToSummary(UniLineTBLE)

                ' TableStop ends the layout after the last summary row has been added.
                .TableStop()
            End With

            ' xRes is still eRepoStatus.NA at this point.
            Return xRes
        End Function


#End Region

    End Class
End Namespace
