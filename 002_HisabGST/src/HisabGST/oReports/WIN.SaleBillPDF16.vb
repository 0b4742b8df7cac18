' Builds a sale invoice for one journal as a landscape A5 report table. BsMaster supplies the memo
' number, date, taxable amount and remarks. BsTran supplies bill totals and captions. BsItemLedger
' gives buyer details from its current row and one printed line for each row of its data source,
' while itemtran and journal queries add item totals, discounts and the buyer's latest payment.
' All values are gathered first; then heading rows go to ToTable and ToRepeat, item rows to
' ToTable, summary rows to ToSummary, and TableStop ends the table. Cell objects are shared and
' rewritten between writes, so assignment order decides what each row shows.
Imports HisabSys
Imports System.Data.SqlClient
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace HisabGST.oReports
    Partial Public Class WIN
        ''' <summary>
        ''' Builds a landscape A5 sale invoice for one journal. Heading, column heads, one line per
        ''' item, then summary rows for totals, add/less, adjustment, round-off, net and footer.
        ''' </summary>
        Function SaleBillPDF16(ByVal journalID As Integer, ByVal BsMaster As BindingSource, _
                    ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource, _
                                Optional ByVal exportType As eExport = eExport.none) As eRepoStatus
            Dim lastStatus As eRepoStatus = eRepoStatus.NA
            '
            Dim ps As New Reports.tPgSettings
            ' Every page setting is made on ps before ps is handed to the WinTable constructor
            ' below: A5 paper turned landscape, the margins, the page-number options and closing
            ' the preview after printing. Page numbering is left switched off here, even though
            ' its prefix, first-page skip and bottom offset are filled in.
            With ps
                .SetPaper(.Papers.A5)
                .SetMargins(5, 10, 55, 30)
                .AutoPgNo.SwithOn = False
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20 '- fr bottom
                .ClosePreviewAfterPrint = True
                .PageSettings.Landscape = True
            End With
            ' T is the one table object that every row below is written to. Inside this With block
            ' a leading dot reaches T, but inside a nested With block the dot means the row or
            ' cell being built instead.
            Dim T As Reports.WinTable = New Reports.WinTable(ps)
            With T
                ' Export is requested before any rows are added, and the output is named "Sale "
                ' plus the journal ID.
                If exportType <> eExport.none Then .Export("Sale " & journalID.ToString, exportType)
                ' Ta is read from the master row's dr_amt and is used in only one place, the
                ' Taxable Amt figure in the second total row.
                Dim Ta As Decimal = 0
                Dim Tvoucherid As String = ""
                Dim TJDate As String = ""
                Dim rAmt As String = ""
                ' BsMaster may be Nothing or empty, and both cases are tested before Current is
                ' read. Current on an empty BindingSource is Nothing, so indexing it would fail.
                If Not BsMaster Is Nothing Then
                    If BsMaster.Count > 0 Then
                        ' With no master row these stay at zero and empty, and the taxable amount
                        ' and memo heading print blank.
                        Ta = CDec(BsMaster.Current("dr_amt"))
                        Tvoucherid = CStr(BsMaster.Current("voucher_id"))
                        ' TJDate is shown only after the memo number on the first heading line.
                        ' Its text comes from Tools.DateAny.
                        TJDate = CStr(.Tools.DateAny(BsMaster.Current("journal_dt")))
                        ' CStr of a DBNull value throws, so journal_remarks needs a value (an
                        ' empty string is fine) whenever a master row exists.
                        rAmt = CStr(BsMaster.Current("journal_remarks"))
                    End If
                End If
                ' BuyerOtherState chooses between a CGST/SGST split and a single IGST figure in
                ' both total rows.
                Dim BuyerOtherState As Boolean = False
                ' Tgrossamt, read from GrossAmt, becomes the bold NETT (Round) amount and the
                ' figure spelled out in words. Taddamt, Tlessamt and TroundAmt feed the Add, Less
                ' and Round Off cells.
                Dim Tgrossamt As Decimal = 0
                Dim Taddamt As Decimal = 0
                Dim Tlessamt As Decimal = 0
                Dim TroundAmt As Decimal = 0

                ' Terms1 prints in bold beside the first address line. Terms11 prints beside the
                ' second address line, followed by the route in brackets.
                Dim Terms1 As String = ""
                Dim Terms11 As String = ""
                Dim Term2 As String = ""

                ' These captions keep their defaults unless BsTran has a row, in which case they
                ' are rebuilt from its description columns.
                Dim TaddCaption As String = "Add"
                Dim TlessCaption As String = "Less"
                ' TAccountGST receives the RouteName column and is printed after "Route :" on the
                ' third heading line. The buyer's GSTN or PAN goes in TACcountOtherInfo instead.
                Dim TAccountGST As String = ""
                Dim TAdjustmentCaption As String = "Adjustment"

                Dim TACcountOtherInfo As String = ""

                ' TadjAmt stays 0 when AdjAmt is DBNull. ddisc is built from the two itemtran
                ' discount sums and is printed once, in the Tot Discount cell of the first
                ' free/discount row.
                Dim TadjAmt As Decimal = 0
                Dim ddisc As Decimal = 0
                ' TitemsCount, TfreeAll and tax_amt come from the single itemtran aggregate row
                ' and feed the Tot Items, Tot Free and GST cells. tot_amt, the summed NetAmt, is
                ' the Gross Total figure.
                Dim TitemsCount As Integer = 0
                Dim TmrpAll As Decimal = 0
                Dim TedAll As Decimal = 0
                Dim TfreeAll As Decimal = 0
                Dim Titdisc As Decimal = 0
                Dim TTradedisc As Decimal = 0
                Dim tax_amt As Decimal = 0
                Dim tot_amt As Decimal = 0
                Dim Ttrade As Decimal = 0
                ' Now is only a placeholder. tdate is printed only when tCramt > 0, and both are
                ' set together from the same found row.
                Dim tdate As Date = Now
                ' tCramt and tCrRemarks hold the amount and remarks of the buyer's newest Receive
                ' or Journal entry. They are used only in the footer message.
                Dim tCramt As Decimal = 0
                Dim tCrRemarks As String = ""

                ' BsItemLedger is used without a null check, so it is required. Its Current row
                ' supplies the buyer's GSTN, state flag, registration and route, and its
                ' DataSource must expose Rows.
                TACcountOtherInfo = BsItemLedger.Current("CrAcGSTN").ToString
                ' The column value is converted to Boolean implicitly, so a DBNull here throws.
                BuyerOtherState = BsItemLedger.Current("OtherState")
                ' RegNo is converted with ToString, so a DBNull gives an empty string and the DL
                ' label prints with nothing after it.
                Dim Regno As String = BsItemLedger.Current("RegNo").ToString

                '
                If Not BsTran Is Nothing Then
                    ' With BsTran missing or empty, all totals stay at zero and the default
                    ' captions are used. Item lines still print from BsItemLedger.
                    If BsTran.Count > 0 Then
                        ' GrossAmt ends up as the NETT (Round) figure. AddAmt goes beside the Add
                        ' caption in the second total row, and LessAmt goes beside the Less
                        ' caption in the first free/discount row.
                        Tgrossamt = CDec(BsTran.Current("GrossAmt"))
                        Taddamt = CDec(BsTran.Current("AddAmt"))
                        Tlessamt = CDec(BsTran.Current("LessAmt"))
                        ' Only AdjAmt is tested for DBNull. The other amount columns are converted
                        ' directly and must not be NULL.
                        If Not IsDBNull(BsTran.Current("AdjAmt")) Then
                            TadjAmt = CDec(BsTran.Current("AdjAmt"))
                        End If
                        ' RoundOffAmt appears only in the Round Off cell of the adjustment row.
                        TroundAmt = CDec(BsTran.Current("RoundOffAmt"))
                        '
                        Terms1 = CStr(BsTran.Current("T1"))
                        Terms11 = CStr(BsTran.Current("T11"))
                        ' This is one aggregate row per journal. SUM over no matching itemtran
                        ' rows gives NULL, and CDec of that throws, so the journal needs at least
                        ' one item line. Free value is priced at MRP, e.g. mrpall 50 with freeqty
                        ' 2 adds 100 to totFree.
                        Term2 = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount," & _
                            "SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax" & _
                            " FROM itemtran WHERE journalID = " & journalID.ToString
                        ' An aggregate query with no GROUP BY returns exactly one row even when
                        ' nothing matches, so HasRows is true and the loop body runs once. The
                        ' reader is disposed at End Using, before the two discount queries below
                        ' run.
                        Using rdrT As SqlDataReader = oSQL.Run.Reader(Term2, eConnString.BussinessOrData)
                            If rdrT.HasRows Then
                                While rdrT.Read
                                    ' COUNT(ItemID) counts only rows whose ItemID is not NULL. Tot
                                    ' Items is therefore that count, not the number of lines
                                    ' printed from BsItemLedger.
                                    TitemsCount = CInt(rdrT("totCount"))
                                    TmrpAll = CDec(rdrT("totMRP"))
                                    tot_amt = CDec(rdrT("totAmount"))
                                    Ttrade = CDec(rdrT("totTrade"))
                                    TedAll = CDec(rdrT("totED"))
                                    TfreeAll = CDec(rdrT("totFree"))
                                    tax_amt = CDec(rdrT("totTax"))
                                End While
                            End If
                        End Using
                        '
                        Titdisc = CDec(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                        ' Trade discount uses the same base with TradeDiscPercent. For example, 5
                        ' on (110 − 10) × 3 gives 15, so ddisc would be 45 together with the item
                        ' example above.
                        TTradedisc = CDec(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                        ' The combined discount is printed through Math.Abs, so a negative stored
                        ' percentage still shows as a positive amount.
                        ddisc = Titdisc + TTradedisc
                        '
                        TaddCaption = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        TlessCaption = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        ' The adjustment caption has no prefix, so an empty description falls back
                        ' to "Adjustment" below.
                        TAdjustmentCaption = BsTran.Current("AdjDescription").ToString.Trim
                        TaddCaption = IIf(TaddCaption.Length > 0, TaddCaption, "Add")
                        TlessCaption = IIf(TlessCaption.Length > 0, TlessCaption, "Less")
                        TAdjustmentCaption = IIf(TAdjustmentCaption.Length > 0, TAdjustmentCaption, "Adjustment")
                        '
                        TAccountGST = CStr(BsItemLedger.Current("RouteName"))
                        'get last received amt & date
                        If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                        ' TOP(1) with ORDER BY journal_dt DESC takes the newest matching entry. If
                        ' two entries share that date, SQL Server may return either one.
                        Using rdr As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks " & _
                                                          "from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & _
                                                          " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If rdr.Rows.Count > 0 Then
                                ' journal_dt passes through ToString and then CDate, so it is
                                ' parsed as text in the current culture. A NULL date gives an
                                ' empty string, which CDate cannot convert.
                                tdate = CDate(rdr.Rows(0)("journal_dt").ToString)
                                ' Val gives 0 for an empty or non-numeric value, so a NULL dr_amt
                                ' leaves tCramt at 0 and the footer falls back.
                                tCramt = CDec(Val(rdr.Rows(0)("dr_amt").ToString))
                                ' The remarks are appended unchanged after the date in the footer
                                ' message.
                                tCrRemarks = rdr.Rows(0)("journal_remarks").ToString
                            End If
                        End Using
                        End If
                    End If
                End If
                '
                Dim Ftable = New Font("Arial", 9, FontStyle.Regular)
                ' Ftabl is derived from Ftable by Font2Font and is used only for the TAX INVOICE
                ' title.
                Dim Ftabl As Font = .Font2Font(Ftable, 11)
                '
                Dim oHead As Reports.tDocuTbl = .GetNew
                ' The title row is written once with ToTable and then passed to ToRepeat along
                ' with the other heading rows.
                With oHead
                    .Text = "TAX INVOICE"
                    .Font = Ftabl
                    .Color = Color.Black
                    .Width = 80
                    .Align = eHoriAlign.Center
                End With
                ' These column objects are the heading template and later become the cells of
                ' every item row. The item loop writes its values into these same objects, so they
                ' hold the heading texts only until the first item row.
                Dim oColQty As Reports.tDocuTbl = .GetNew
                Dim oColFree As Reports.tDocuTbl = .GetNew
                Dim oColDetail As Reports.tDocuTbl = .GetNew
                Dim oColMfgBy As Reports.tDocuTbl = .GetNew
                Dim oColBatch As Reports.tDocuTbl = .GetNew
                Dim oColExpiry As Reports.tDocuTbl = .GetNew
                Dim oColMfg As Reports.tDocuTbl = .GetNew
                Dim oColMRP As Reports.tDocuTbl = .GetNew
                Dim oColRate As Reports.tDocuTbl = .GetNew
                Dim oColDis As Reports.tDocuTbl = .GetNew
                Dim oColGST As Reports.tDocuTbl = .GetNew
                Dim oColAmount As Reports.tDocuTbl = .GetNew
                Dim oColRem As Reports.tDocuTbl = .GetNew
                Dim oColH1 As Reports.tDocuTbl = .GetNew
                With oColQty
                    .Text = "Qty."
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 45
                End With
                With oColFree
                    .Text = "Fr."
                    .Font = Ftable
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Width = 40
                End With
                ' Ft, at size 8, is used only for the Description heading. This matches the size 8
                ' fonts the item loop sets on that cell.
                Dim Ft As New Font("Arial", 8, FontStyle.Regular)
                With oColDetail
                    .Text = "  Description"
                    .Font = Ft
                    .Color = Color.Black
                    .Width = 210
                End With
                With oColMfgBy
                    .Text = "MFG"
                    .Font = Ftable
                    .Color = Color.Black
                    .Width = 55
                End With
                With oColBatch
                    .Text = "Batch"
                    .Font = Ftable
                    .Color = Color.Black
                    .Width = 104
                End With
                With oColExpiry
                    .Text = "Exp"
                    .Font = Ftable
                    .Width = 40
                End With
                With oColMfg
                    ' The column headed HSN is the object named oColMfg. In item rows it carries
                    ' the shortened HSN code.
                    .Text = "HSN"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 45
                End With
                With oColMRP
                    .Text = "MRP"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With
                With oColRate
                    .Text = "Rate"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With
                With oColDis
                    .Text = "Dis%"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 40
                End With
                With oColGST
                    .Text = "GST"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 35
                End With
                With oColAmount
                    .Text = "Amount"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 85
                End With
                With oColRem
                    .Text = "Rem"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 5
                End With
                With oColH1
                    .Text = "H1"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 1
                End With
                '
                Dim OrowHead As Reports.tDocuTbl = .GetNew
                ' OrowHead only gathers the twelve columns in print order. It is never written
                ' itself; it is only cloned into the column heading row. Its widths add up to
                ' 45+40+210+55+104+40+45+55+55+40+35+85 = 809.
                With OrowHead
                    .Cols.Add(oColQty)
                    .Cols.Add(oColFree)
                    .Cols.Add(oColDetail)
                    .Cols.Add(oColMfgBy)
                    .Cols.Add(oColBatch)
                    .Cols.Add(oColExpiry)
                    .Cols.Add(oColMfg)
                    .Cols.Add(oColMRP)
                    .Cols.Add(oColRate)
                    .Cols.Add(oColDis)
                    .Cols.Add(oColGST)
                    .Cols.Add(oColAmount)
                End With
                ' The four heading lines each pair a 400-wide left cell of company details with a
                ' 100-wide right cell of bill details. The pairs are: name with memo number and
                ' date; address 1 with Terms1; address 2 with Terms11 and route; company GSTN and
                ' DL with the buyer's GSTN or PAN and DL.
                Dim oRowHeadR1 As Reports.tDocuTbl = .GetNew
                Dim oRowHeadR2 As Reports.tDocuTbl = .GetNew
                Dim oRowHeadR3 As Reports.tDocuTbl = .GetNew
                Dim oOtherInfoGSTN As Reports.tDocuTbl = .GetNew
                Dim oCompName As Reports.tDocuTbl = .GetNew
                Dim oMemoInfo As Reports.tDocuTbl = .GetNew
                Dim oCompAddr1 As Reports.tDocuTbl = .GetNew
                Dim oTermsT1 As Reports.tDocuTbl = .GetNew
                Dim oCompAddr2 As Reports.tDocuTbl = .GetNew
                Dim oOtherInfoT11 As Reports.tDocuTbl = .GetNew
                Dim oCol1GSTN As Reports.tDocuTbl = .GetNew
                Dim oCol2GSTN As Reports.tDocuTbl = .GetNew
                'first line
                With oCompName
                    ' The company name, both addresses, tin and dl_no are read from
                    ' BusinessData.Options.Company when the bill is built.
                    .Text = BusinessData.Options.Company.Name
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With oMemoInfo
                    .Text = "Memo No. " & Tvoucherid & "  Memo Date : " & TJDate
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With oRowHeadR1
                    .Cols.Add(oCompName)
                    .Cols.Add(oMemoInfo)
                End With
                '-------
                'line_2
                With oCompAddr1
                    .Text = BusinessData.Options.Company.Address1
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With oTermsT1
                    .Text = Terms1
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With oRowHeadR2
                    .Cols.Add(oCompAddr1)
                    .Cols.Add(oTermsT1)
                End With
                '-------
                'line_3
                With oCompAddr2
                    .Text = BusinessData.Options.Company.Address2
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With oOtherInfoT11
                    .Text = Terms11 & " [Route : " & TAccountGST & "]"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With oRowHeadR3
                    .Cols.Add(oCompAddr2)
                    .Cols.Add(oOtherInfoT11)
                End With
                '-------
                'line_4
                With oCol1GSTN
                    ' The seller's line labels the company tin as GSTN and adds its dl_no.
                    .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With oCol2GSTN
                    ' The length test uses the trimmed value. Fifteen characters match the GSTIN
                    ' format and ten match PAN, and any other length prints N/A with the DL number
                    ' still shown.
                    If Len(TACcountOtherInfo.ToString.Trim) = 15 Then
                        ' The value printed is the untrimmed one, so any surrounding spaces the
                        ' length test ignored still appear.
                        .Text = "GSTN : " & TACcountOtherInfo & " ::  DL : " & Regno
                    ElseIf Len(TACcountOtherInfo.ToString.Trim) = 10 Then
                        .Text = "PAN : " & TACcountOtherInfo & " ::  DL : " & Regno
                    Else
                        .Text = "GSTN : N/A ::  DL : " & Regno
                    End If
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With oOtherInfoGSTN
                    .Cols.Add(oCol1GSTN)
                    .Cols.Add(oCol2GSTN)
                End With
                '
                .ToTable(oHead, 0)
                .ToTable(oRowHeadR1, 0)
                .ToTable(oRowHeadR2, 0)
                .ToTable(oRowHeadR3, 0)
                .ToTable(oOtherInfoGSTN, 0)
                ' Column indexes 0–11 in the heading and item rows follow the Cols.Add order
                ' above: Qty, Fr., Description, MFG, Batch, Exp, HSN, MRP, Rate, Dis%, GST,
                ' Amount.
                Dim oColumnHead As Reports.tDocuTbl = .GetClone(OrowHead)
                ' Bold is a bold form of Ftable made by Font2Font. All twelve heading cells get
                ' it, along with top and bottom borders.
                Dim Bold As Font = .Font2Font(Ftable, FontStyle.Bold)
                With oColumnHead
                    .Cols(0).Font = Bold
                    .Cols(1).Font = Bold
                    .Cols(2).Font = Bold
                    .Cols(3).Font = Bold
                    .Cols(4).Font = Bold
                    .Cols(5).Font = Bold
                    .Cols(6).Font = Bold
                    .Cols(7).Font = Bold
                    .Cols(8).Font = Bold
                    .Cols(9).Font = Bold
                    .Cols(10).Font = Bold
                    .Cols(11).Font = Bold
                End With
                With oColumnHead
                    .Cols(0).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(1).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(2).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(3).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(4).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(5).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(6).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(7).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(8).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(9).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(10).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                    .Cols(11).CellBorder = eCellBorder.Bottom + eCellBorder.Top
                End With
                .ToTable(oColumnHead, 0)
                '
                .ToRepeat(oHead)
                .ToRepeat(oRowHeadR1)
                .ToRepeat(oRowHeadR2)
                .ToRepeat(oRowHeadR3)
                .ToRepeat(oOtherInfoGSTN)
                .ToRepeat(oColumnHead)
                '
                Dim icount As Integer = 0
                ' The loop reads the rows of the underlying data source, not the BindingSource
                ' view. A Filter or Sort on BsItemLedger therefore does not change which lines
                ' print or their order, and the Current row used above for buyer details does not
                ' move.
                For Each row As DataRow In BsItemLedger.DataSource.Rows
                    ' qty and freeqty go through CDec, so NULL quantities throw. Each prints with
                    ' one decimal place, matching the DecPlace 1 set on its cell.
                    Dim qty As String = .FormatDec(CDec(row("qty")), 1)
                    Dim fqty As String = .FormatDec(CDec(row("freeqty")), 1)
                    ' The name is cut to 23 characters. A drug type adds its first two characters
                    ' in brackets, e.g. name "ABC" with type "Sched" prints "  ABC(Sc)".
                    Dim Detail As String = "  " & ModuleSystem.Left(row("nm").ToString, 23)
                    Dim strMFG As String = ""
                    ' The manufacturer is cut to four characters, e.g. "ABCDEF" prints "ABCD".
                    If Len(row("MFG").ToString) > 4 Then
                        strMFG = row("MFG").ToString.Substring(0, 4)
                    Else
                        strMFG = row("MFG").ToString
                    End If
                    Dim batch As String = row("mybatch").ToString.Trim
                    Dim exp As String
                    ' A DBNull expiry gives an empty string and a blank cell. Otherwise the cell
                    ' shows two-digit month and two-digit year separated by a slash.
                    If Not row("expdt").ToString = "" Then
                        exp = CDate(row("expdt")).ToString("MM/yy")
                    Else
                        exp = ""
                    End If
                    Dim strHSN As String
                    ' DataRow column lookup ignores case, so "HSN" and "hsn" name the same column.
                    ' Only the first four characters are printed, e.g. "12345678" prints "1234".
                    If row("HSN").ToString.Trim = "" Then
                        strHSN = ""
                    Else
                        strHSN = ModuleSystem.Left(row("hsn").ToString.Trim, 4)
                    End If
                    ' MRP and billrate print with two decimals, taxpercent with none, and NetAmt
                    ' with two. All of them pass through CDec, so these columns must not be NULL.
                    Dim MRP As String = .FormatDec(CDec(row("mrpall")), 2)
                    Dim Rate As String = .FormatDec(CDec(row("billrate")), 2)
                    ' The discount column adds the absolute trade and item percentages, e.g. -5
                    ' and 2 show 7.0.
                    Dim dTISD As String = .FormatDec(Math.Abs(row("tradediscpercent")) + Math.Abs(row("idiscPercent")), 1)
                    Dim taxper As String = .FormatDec(CDec(row("taxpercent")), 0)
                    Dim Amount As String = .FormatDec(CDec(row("NetAmt")), 2)
                    Dim [Rem] As String = row("remarks").ToString.Trim
                    Dim DT As String = row("DrugType").ToString.Trim
                    ' The same oColDetail and oColMRP objects are added to every item row. Both
                    ' branches therefore set the font outright, so an underline or bold from one
                    ' row does not carry into the next. Rows with remarks are underlined, and a
                    ' drug type makes the description bold.
                    If Len([Rem]) > 0 Then
                        oColDetail.Font = New Font("Arial", 8, FontStyle.Underline)
                        oColMRP.Font = New Font("Arial", 9, FontStyle.Underline)
                    Else
                        oColDetail.Font = New Font("Arial", 8, FontStyle.Regular)
                        oColMRP.Font = New Font("Arial", 9, FontStyle.Regular)
                    End If
                    If Len(DT) > 0 Then
                        Detail = "  " & ModuleSystem.Left(row("nm").ToString, 23) & "(" & ModuleSystem.Left(row("DrugType").ToString, 2) & ")"
                        oColDetail.Font = New Font("Arial", 8, FontStyle.Bold)
                    End If
                    ' Each item gets a new row object, but its cells are the shared column
                    ' objects. Each value set below must therefore be written by ToTable before
                    ' the next pass of the loop replaces it.
                    Dim orow As Reports.tDocuTbl = .GetNew
                    With orow
                        .Cols.Add(oColQty)
                        .Cols.Add(oColFree)
                        .Cols.Add(oColDetail)
                        .Cols.Add(oColMfgBy)
                        .Cols.Add(oColBatch)
                        .Cols.Add(oColExpiry)
                        .Cols.Add(oColMfg)
                        .Cols.Add(oColMRP)
                        .Cols.Add(oColRate)
                        .Cols.Add(oColDis)
                        .Cols.Add(oColGST)
                        .Cols.Add(oColAmount)
                    End With
                    With orow
                        ' DecPlace is set together with the text only on the quantity, free, HSN,
                        ' discount and GST cells. The other shared cells keep whatever DecPlace
                        ' they already had.
                        .Cols(0).Text = qty
                        .Cols(0).DecPlace = 1
                        .Cols(1).Text = fqty
                        .Cols(1).DecPlace = 1
                        If Len([Rem]) > 0 Then
                            .Cols(2).Underline = True
                        Else
                            .Cols(2).Underline = False
                        End If
                        .Cols(2).Text = Detail
                        .Cols(3).Text = strMFG
                        .Cols(4).Text = batch
                        .Cols(4).SkipAsNumber = True
                        .Cols(5).Text = exp
                        .Cols(6).Text = strHSN
                        .Cols(6).DecPlace = 0
                        If Len([Rem]) > 0 Then
                            .Cols(7).Underline = True
                        Else
                            .Cols(7).Underline = False
                        End If
                        .Cols(7).Text = MRP
                        .Cols(8).Text = Rate
                        .Cols(9).Text = dTISD
                        .Cols(9).DecPlace = 1
                        .Cols(10).Text = taxper
                        .Cols(10).DecPlace = 0
                        .Cols(11).Text = Amount
                    End With
                    .ToTable(orow, 0)
                Next
                'start summary
                'footer upr
                Dim oColItemCount As Reports.tDocuTbl = .GetNew
                Dim oColTotAmt As Reports.tDocuTbl = .GetNew
                Dim oColTotED As Reports.tDocuTbl = .GetNew
                Dim oColTotFre As Reports.tDocuTbl = .GetNew
                Dim oColTotTax As Reports.tDocuTbl = .GetNew
                Dim oColEmpty As Reports.tDocuTbl = .GetNew
                Dim oColTotAmount1 As Reports.tDocuTbl = .GetNew
                Dim oColTotAmount2 As Reports.tDocuTbl = .GetNew
                ' Each text given here is replaced by a GetCasing caption or a GST label before
                ' the first total row is written.
                With oColItemCount
                    .Text = "Tot Items"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With oColTotAmt
                    .Text = "Taxable Amt"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                ' These two captions are replaced before the first total row is written: by Tot
                ' CGST and Tot SGST, or by Tot IGST and an empty cell.
                With oColTotED
                    .Text = "Tot ED"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With oColTotFre
                    .Text = "Tot Free"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With oColTotTax
                    .Text = "Tot GST"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With oColEmpty
                    .Text = ""
                    .Width = 90
                End With
                With oColTotAmount1
                    .Text = "Gross Total"
                    .Align = eHoriAlign.Right
                    .Width = 160
                End With
                With oColTotAmount2
                    ' Inside nested With blocks the leading dot points at the cell, so T.FormatDec
                    ' is named explicitly here. The figure this cell shows in the first total row
                    ' is set just before that row's ToSummary.
                    .Text = T.FormatDec(Ttrade, 2)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With
                Dim oRowTot1 As Reports.tDocuTbl = .GetNew
                With oRowTot1
                    .Cols.Add(oColItemCount)
                    .Cols.Add(oColTotAmt)
                    .Cols.Add(oColTotED)
                    .Cols.Add(oColTotFre)
                    .Cols.Add(oColTotTax)
                    .Cols.Add(oColEmpty)
                    .Cols.Add(oColTotAmount1)
                    .Cols.Add(oColTotAmount2)
                End With
                With oRowTot1
                    ' Only the first total row gets Grid borders on all eight cells. The second
                    ' row sets them all to None on the same column objects after the first row is
                    ' written.
                    .Cols(0).CellBorder = eCellBorder.Grid
                    .Cols(1).CellBorder = eCellBorder.Grid
                    .Cols(2).CellBorder = eCellBorder.Grid
                    .Cols(3).CellBorder = eCellBorder.Grid
                    .Cols(4).CellBorder = eCellBorder.Grid
                    .Cols(5).CellBorder = eCellBorder.Grid
                    .Cols(6).CellBorder = eCellBorder.Grid
                    .Cols(7).CellBorder = eCellBorder.Grid
                End With
                'footer lwr
                oColItemCount.Text = .GetCasing("Tot Items", eStrngCase.ProperSentence)
                oColTotAmt.Text = .GetCasing("Taxable AMT", eStrngCase.ProperSentence)
                ' Within the state the total GST is split evenly between CGST and SGST, e.g. tax
                ' 180 shows 90 and 90. For an other-state buyer the whole amount shows as IGST and
                ' the SGST cell is left blank.
                If BuyerOtherState = False Then
                    oColTotED.Text = "Tot CGST"
                    oColTotFre.Text = "Tot SGST"
                Else
                    oColTotED.Text = "Tot IGST"
                    oColTotFre.Text = ""
                End If
                oColTotTax.Text = "Tot GST"
                oColTotAmount1.Text = .GetCasing("Gross Total", eStrngCase.ProperSentence)
                ' In both total rows the last two cells are a label and its value: Gross Total
                ' with the summed NetAmt here, then the Add caption with AddAmt on the next row.
                ' The first six cells instead show a caption above a figure.
                oColTotAmount2.Text = T.FormatDec(tot_amt, 2)
                ' oRowTot1 and oRowTot2 hold the same column objects. Labels and borders are set
                ' before this call and the values only after it, and that order is what makes one
                ' row show captions and the next show figures.
                .ToSummary(oRowTot1)
                Dim oRowTot2 As Reports.tDocuTbl = .GetNew
                With oRowTot2
                    .Cols.Add(oColItemCount)
                    .Cols.Add(oColTotAmt)
                    .Cols.Add(oColTotED)
                    .Cols.Add(oColTotFre)
                    .Cols.Add(oColTotTax)
                    .Cols.Add(oColEmpty)
                    .Cols.Add(oColTotAmount1)
                    .Cols.Add(oColTotAmount2)
                End With
                With oRowTot2
                    .Cols(0).CellBorder = eCellBorder.None
                    .Cols(1).CellBorder = eCellBorder.None
                    .Cols(2).CellBorder = eCellBorder.None
                    .Cols(3).CellBorder = eCellBorder.None
                    .Cols(4).CellBorder = eCellBorder.None
                    .Cols(5).CellBorder = eCellBorder.None
                    .Cols(6).CellBorder = eCellBorder.None
                    .Cols(7).CellBorder = eCellBorder.None
                End With
                ' Tot Items prints the COUNT(ItemID) result with no decimal places.
                oColItemCount.Text = .FormatDec(CDec(TitemsCount), 0)
                ' The taxable amount comes from the master's dr_amt, not from the item sums.
                oColTotAmt.Text = .FormatDec(CDec(Ta), 2)
                If BuyerOtherState = False Then
                    ' Each half is formatted separately, so an odd last paisa may round in both
                    ' halves.
                    oColTotED.Text = .FormatDec((tax_amt / 2), 2)
                    oColTotFre.Text = .FormatDec((tax_amt / 2), 2)
                Else
                    oColTotED.Text = .FormatDec(tax_amt, 2)
                    oColTotFre.Text = ""
                End If
                oColTotTax.Text = .FormatDec(tax_amt, 2)
                ' The Add caption goes through GetCasing with ProperSentence, as the Less and
                ' Adjustment captions do.
                oColTotAmount1.Text = .GetCasing(TaddCaption, eStrngCase.ProperSentence)
                oColTotAmount2.Text = .FormatDec(Taddamt, 2)
                .ToSummary(oRowTot2)
                '
                Dim oColT1TotFree As Reports.tDocuTbl = .GetNew
                Dim oColT11TotFree As Reports.tDocuTbl = .GetNew
                Dim oCol54 As Reports.tDocuTbl = .GetNew
                Dim oCol44 As Reports.tDocuTbl = .GetNew
                Dim oCol33 As Reports.tDocuTbl = .GetNew
                Dim oCol22 As Reports.tDocuTbl = .GetNew
                Dim oCol11 As Reports.tDocuTbl = .GetNew
                With oColT1TotFree
                    .Text = "Tot Free"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With oColT11TotFree
                    ' Inside this With block the leading dot means oColT11TotFree, so FormatDec
                    ' here is the cell's own member, not T's.
                    .Text = .FormatDec(TfreeAll, 2)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With oCol54
                    .Text = "Tot Discount"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With oCol44
                    .Text = .FormatDec(Math.Abs(ddisc), 2)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                ' The Less caption and its amount take the last two cells, lining up under Gross
                ' Total and the Add caption in the total rows.
                With oCol33
                    .Text = .GetCasing(TlessCaption, eStrngCase.ProperSentence)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 340
                End With
                With oCol22
                    .Text = .FormatDec(Tlessamt, 2)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With
                '
                Dim oFreDisRow2 As Reports.tDocuTbl = .GetNew
                With oFreDisRow2
                    .Cols.Add(oColT1TotFree)
                    .Cols.Add(oColT11TotFree)
                    .Cols.Add(oCol54)
                    .Cols.Add(oCol44)
                    .Cols.Add(oCol33)
                    .Cols.Add(oCol22)
                End With
                ' The first write of this row shows Tot Free, the free value, Tot Discount, the
                ' discount, the Less caption and the Less amount.
                .ToSummary(oFreDisRow2)
                '
                Dim Colman33 As Reports.tDocuTbl = .GetNew
                Dim Colman44 As Reports.tDocuTbl = .GetNew
                Dim Colman22 As Reports.tDocuTbl = .GetNew
                Dim Colman11 As Reports.tDocuTbl = .GetNew
                With Colman33
                    .Text = "Adjustment"
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 270
                End With
                With Colman44
                    .Text = .FormatDec(Math.Abs(ddisc), 2)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With Colman22
                    .Text = .GetCasing(TlessCaption, eStrngCase.ProperSentence)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 340
                End With
                With Colman11
                    .Text = .FormatDec(Tlessamt, 2)
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With
                '
                Dim oFreDisRow3 As Reports.tDocuTbl = .GetNew
                With oFreDisRow3
                    .Cols.Add(Colman33)
                    .Cols.Add(Colman44)
                    .Cols.Add(Colman22)
                    .Cols.Add(Colman11)
                End With
                Colman33.Text = .GetCasing(TAdjustmentCaption, eStrngCase.ProperSentence)
                Colman44.Text = .FormatDec(TadjAmt, 2)
                ' Round Off is fixed text and is not passed through GetCasing, unlike the captions
                ' around it.
                Colman22.Text = "Round Off"
                Colman11.Text = .FormatDec(TroundAmt, 2)
                ' Colman44 first holds the discount text. That text is replaced by the adjustment
                ' amount before this row is written, so the row reads adjustment caption,
                ' adjustment amount, Round Off, round-off amount.
                .ToSummary(oFreDisRow3)
                '
                oColT1TotFree.Text = ""
                oColT11TotFree.Text = ""
                ' The journal remarks fill the discount label cell on the net line, and that cell
                ' is left empty when there are none.
                If Len(rAmt) > 0 Then
                    oCol54.Text = rAmt
                Else
                    oCol54.Text = ""
                End If
                oCol44.Text = ""
                ' NETT (Round) sits in the 340-wide caption cell, so the net amount lines up under
                ' the Less and Round Off amounts.
                oCol33.Text = "NETT (Round)"
                oCol22.Text = .FormatDec(Tgrossamt, 2)
                ' Bold is set on oCol22 only after the first write of oFreDisRow2, so the Less
                ' amount printed earlier is not made bold by it.
                oCol22.Bold = True
                ' oFreDisRow2 is written a second time as the net line. Its shared columns are
                ' rewritten after the first ToSummary, so the free and discount cells are blanked,
                ' the journal remarks go in the discount label cell, and the bold NETT amount
                ' replaces the Less amount.
                .ToSummary(oFreDisRow2)
                'footer 1
                Dim oColFinal1 As Reports.tDocuTbl = .GetNew
                Dim oColFinal2 As Reports.tDocuTbl = .GetNew
                Dim oColFinal3 As Reports.tDocuTbl = .GetNew
                With oColFinal1
                    ' The amount in words is spelled from the rounded net amount shown on the NETT
                    ' line.
                    .Text = .NumSpell(Val(Tgrossamt))
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 445
                End With
                With oColFinal2
                    .Text = "E. & O. E."
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 65
                End With
                With oColFinal3
                    ' The five trailing spaces keep the right-aligned signature text a little in
                    ' from the cell's right edge.
                    .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                End With
                Dim oRowFooterDate As Reports.tDocuTbl = .GetNew
                With oRowFooterDate
                    .Cols.Add(oColFinal1)
                    .Cols.Add(oColFinal2)
                    .Cols.Add(oColFinal3)
                End With
                .ToSummary(oRowFooterDate)
                'footer 2
                Dim oRowFooterMsg As Reports.tDocuTbl = .GetNew
                With oRowFooterMsg
                    ' Bill remarks from options take precedence. Otherwise the last payment
                    ' appears only when its amount is positive, and otherwise only the plain tag
                    ' prints.
                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Text = "[Powered by Hisab] :: " & oOPTION1.billRemarks
                    Else
                        If tCramt > 0 Then
                            ' tCramt is printed with plain ToString, not FormatDec, and its value
                            ' came through Val as a Double, so trailing zeros drop. For example, a
                            ' stored 1250.50 prints as 1250.5, and the date follows as dd-MM-yyyy.
                            .Text = "[Powered by Hisab] :: Last payment received " & .RsSymbol.ToString & " " & tCramt.ToString & "  Date : " & tdate.ToString("dd-MM-yyyy") & " " & tCrRemarks
                        Else
                            .Text = "[Powered by Hisab]"
                        End If
                    End If
                    .Font = Ftable
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 700
                End With
                Dim oT2table As Reports.tDocuTbl = .GetNew
                With oT2table
                    .Cols.Add(oRowFooterMsg)
                End With
                ' This is the last ToSummary call, so the footer message is always the final row
                ' before TableStop.
                .ToSummary(oT2table)
                'Add Stop to Table
                .TableStop()
            End With
            Return lastStatus
        End Function

    End Class
End Namespace
