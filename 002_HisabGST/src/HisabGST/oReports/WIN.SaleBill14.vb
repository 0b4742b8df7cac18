' Builds a printable GST tax invoice for one sale journal on a WinTable page. Header values come
' from the current master row, charges and descriptions from the current transaction row, and
' buyer details from the item-ledger row. Item totals, discounts, the last payment and an optional
' ledger balance are read with SQL keyed on the journal or its credit account. The method then
' adds rows in a fixed order: header rows with ToTable, the same rows registered with ToRepeat,
' one detail row per item with ToTable, and footer rows with ToSummary. TableStop comes last.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSAP

Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' BsMaster and BsTran are checked for Nothing and for an empty list before the data-gathering
    ''' block reads them. BsItemLedger is read with no such check, so it must have a current row and
    ''' a DataSource that exposes Rows. The journalID argument only keys the itemtran queries. The
    ''' memo number and date come from BsMaster instead.
    ''' </summary>
    Public Function SaleBill14(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
        Dim eStatus As eRepoStatus = eRepoStatus.NA
        ' Every page setting is applied here, before oPg is passed to the WinTable constructor
        ' below. Paper, margins, page numbering and whether the preview closes after printing are
        ' all fixed at this point.
        Dim oPg As New HisabSys.Reports.tPgSettings


        With oPg
            .SetPaper(.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            .AutoPgNo.SwithOn = False
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With


        ' o and oTable refer to the same WinTable instance. Both names are used below: o mostly
        ' for FormatDec and GetCasing, and oTable for adding rows. A call through either name acts
        ' on the same report.
        Dim o As New HisabSys.Reports.WinTable(oPg)
        Dim oTable As HisabSys.Reports.WinTable = o

        ' These defaults stay in place when BsMaster is Nothing or empty. In that case the memo
        ' line shows an empty number and date, and the Taxable Amt cell shows 0.00.
        Dim VoucherID As String = ""
        Dim JournalDt As String = ""
        Dim JournalGrossAmt As Decimal = 0
        Dim JournalRemarks As String = ""

        If Not BsMaster Is Nothing Then
            If BsMaster.Count > 0 Then
                ' dr_amt from the master row is what prints as the taxable amount in the second
                ' summary row. It is not the summed NetAmt, which prints as the gross total.
                JournalGrossAmt = BsMaster.Current("dr_amt")
                VoucherID = BsMaster.Current("voucher_id")
                ' The stored journal date goes through CDate and then through the table's DateAny
                ' helper. So the header shows that helper's date text, not the raw column value.
                JournalDt = oTable.Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                JournalRemarks = BsMaster.Current("journal_remarks")
            End If
        End If

        ' GrossAmt is the value printed beside NETT (Round) and spelled out in words in the
        ' footer. totalOtherState selects between a CGST/SGST split and a single IGST figure in
        ' the summary.
        Dim GrossAmt As Decimal = 0
        Dim totalOtherState As Boolean = False

        Dim AddAmt As Decimal = 0
        Dim LessAmt As Decimal = 0
        Dim AdjAmt As Decimal = 0
        Dim TaxAmt As Decimal = 0

        Dim t1 As String = ""
        Dim GrLrNo As String = ""
        Dim regno As String = ""
        Dim AddBillDesc As String = "Add"
        Dim LessBillDesc As String = "Less"
        Dim routename As String = ""
        Dim AdjBillDesc As String = "Adjustment"
        Dim gstin As String = ""
        Dim TCSamount As Decimal = 0
        Dim totItems As Integer = 0

        Dim RoundOffAmt As Decimal = 0
        Dim TotMRP As Decimal = 0
        Dim totED As Decimal = 0
        Dim TotFreeAmt As Decimal = 0

        Dim totDisc As Decimal = 0
        Dim totTDisc As Decimal = 0
        Dim totIdisc As Decimal = 0

        Dim totAmount As Decimal = 0
        Dim totTradePrice As Decimal = 0

        Dim lastPayment As Decimal = 0

        ' lastpaymentDT starts at Now. It is only printed when lastPayment is above zero, which
        ' needs a row from the last-payment query.
        Dim lastpaymentDT As Date = Now
        Dim lastpaymentremarks As String = ""

        ' Buyer GST number, other-state flag and DL number come from the current item-ledger row.
        ' The GST number's length later decides whether it is labelled GSTN, PAN or N/A.
        gstin = BsItemLedger.Current("CrAcGSTN").ToString
        totalOtherState = BsItemLedger.Current("OtherState")
        regno = BsItemLedger.Current("RegNo").ToString

        If Not BsTran Is Nothing Then
            If BsTran.Count > 0 Then
                GrossAmt = BsTran.Current("GrossAmt")
                AddAmt = BsTran.Current("AddAmt")
                LessAmt = BsTran.Current("LessAmt")
                AdjAmt = BsTran.Current("AdjAmt")
                RoundOffAmt = BsTran.Current("RoundOffAmt")
                ' T1 is printed in bold beside the company address line. T11 is printed beside the
                ' second address line, followed by the route name in brackets.
                t1 = BsTran.Current("T1")
                GrLrNo = BsTran.Current("T11")

                If IsDBNull(BsTran.Current("TCSamount")) Then
                    TCSamount = 0
                Else
                    TCSamount = BsTran.Current("TCSamount")
                End If

                ' One aggregate query over every itemtran row of this journal gives seven totals.
                ' totMRP is mrpall times totqty, totTrade is billRate times qty, totED is EDamt
                ' times qty, and totFree values free goods at MRP (mrpall times freeqty). For
                ' example, rows of qty 10 at billRate 5 and qty 2 at billRate 20 give totTrade 90.
                Dim strSql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade," &
                    "SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax " &
                  "FROM itemtran WHERE journalID = " & journalID.ToString

                Using dr3 As SqlDataReader = DataMaster.oSQL.Run.Reader(strSql)
                    If dr3.HasRows Then
                        ' An aggregate SELECT without GROUP BY returns exactly one row, so this
                        ' loop runs once. Each total is assigned from that single row.
                        Do While dr3.Read
                            totItems = dr3("totCount")
                            TotMRP = dr3("totMRP")
                            totAmount = dr3("totAmount")
                            totTradePrice = dr3("totTrade")
                            totED = dr3("totED")
                            TotFreeAmt = dr3("totFree")
                            TaxAmt = dr3("totTax")
                        Loop
                    End If
                End Using

                ' Discounts are computed on the rate net of ED. For example, idiscPercent 10,
                ' billRate 105, EDamt 5 and qty 4 give 10 × 100 × 4 × 0.01 = 40. The
                ' trade-discount query follows the same formula with TradeDiscPercent, and
                ' totIdisc is the sum of both results.
                totDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totTDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totIdisc = totDisc + totTDisc

                ' The Add and Less captions are built with a word prefix before the length test
                ' below. An empty AddDescription therefore yields "Add " rather than reaching the
                ' fallback. Only AdjBillDesc, which has no prefix, can be empty and fall back to
                ' "Adjustment".
                AddBillDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                LessBillDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                AdjBillDesc = BsTran.Current("AdjDescription").ToString.Trim

                AddBillDesc = IIf(AddBillDesc.Length > 0, AddBillDesc, "Add")
                LessBillDesc = IIf(LessBillDesc.Length > 0, LessBillDesc, "Less")
                AdjBillDesc = IIf(AdjBillDesc.Length > 0, AdjBillDesc, "Adjustment")
                ' RouteName is read inside the BsTran block. When BsTran is Nothing or empty,
                ' routename stays empty and the route bracket prints with nothing inside.
                routename = BsItemLedger.Current("RouteName")

                ' Last payment is the latest journal row for the same credit account entered from
                ' the Receive or Journal screen. It is looked up only when there is a master row.
                If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                ' top(1) with journal_dt descending returns the newest journal row whose credit
                ' account matches this bill and whose entry screen is Receive or Journal. If no
                ' row matches, the last-payment defaults stay as they are.
                Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & CLng(BsMaster.Current("CrAccID")).ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                    If dt.Rows.Count > 0 Then
                        lastpaymentDT = CDate(dt.Rows(0)("journal_dt").ToString)
                        ' Val turns a non-numeric or empty dr_amt into 0. That keeps lastPayment
                        ' at zero, so the footer does not show the last-payment text.
                        lastPayment = Val(dt.Rows(0)("dr_amt").ToString)
                        lastpaymentremarks = (dt.Rows(0)("journal_remarks").ToString)
                    End If
                End Using
                End If
            End If
        End If


        ' All other fonts are derived from this 9-point Arial base. Font2Font makes an 11-point
        ' copy for the title here, and later a bold copy for the column headings.
        Dim oFont As Font = New Font("Arial", 9, FontStyle.Regular)
        Dim oFont2 As Font = oTable.Font2Font(oFont, 11)
        Dim maincaption As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With maincaption
            .Text = "TAX INVOICE"
            .Font = oFont2
            .Color = Color.Black
            .Width = 80
            .Align = eHoriAlign.Center
        End With

        ' Each of these cells is one column of the item grid. The thirteen cells added to
        ' groupHead have widths adding up to 795: 45, 35, 190, 50, 45, 90, 40, 60, 60, 35, 60, 80
        ' and 5.
        Dim hQty As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hFree As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hdesc As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hHsn As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hMfg As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hbatch As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hExp As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hMrp As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hRate As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hGST As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hNett As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hAmount As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim hSpace As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim harrow As HisabSys.Reports.tDocuTbl = oTable.GetNew

        With hQty
            .Text = "Qty."
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 45
        End With
        With hFree
            .Text = "Fr."
            .Font = oFont
            .Align = eHoriAlign.Right
            .Color = Color.Black
            .Width = 35
        End With

        With hdesc
            .Text = "  Description"
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular)
            .Color = Color.Black
            .Width = 190
        End With

        With hHsn
            .Text = "HSN"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 50
        End With
        With hMfg
            .Text = "MFG"
            .Font = oFont
            .Color = Color.Black
            .Width = 45
        End With
        With hbatch
            .Text = "Batch"
            .Font = oFont
            .Align = eHoriAlign.Left
            .Color = Color.Black
            .Width = 90
        End With
        With hExp
            .Text = "Exp"
            .Font = oFont
            .Width = 40
        End With
        With hMrp
            .Text = "MRP"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 60
        End With
        With hRate
            .Text = "Rate"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 60
        End With
        With hGST
            .Text = "GST"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 35
        End With
        With hNett
            .Text = "Nett"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 60
        End With
        With hAmount
            .Text = " Amount"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With
        With hSpace
            .Text = ""
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 5
        End With
        With harrow
            .Text = "H1"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 10
        End With

        ' groupHead is the template for the heading row. The printed heading is a GetClone of it
        ' with bold font and top-and-bottom borders added. The detail rows add the same column
        ' cell objects again, except hSpace, and then set their text for each item.
        Dim groupHead As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With groupHead
            .Cols.Add(hQty)
            .Cols.Add(hFree)
            .Cols.Add(hdesc)
            .Cols.Add(hHsn)
            .Cols.Add(hMfg)
            .Cols.Add(hbatch)
            .Cols.Add(hExp)
            .Cols.Add(hMrp)
            .Cols.Add(hRate)
            .Cols.Add(hGST)
            .Cols.Add(hNett)
            .Cols.Add(hAmount)
            .Cols.Add(hSpace)
        End With

        Dim company As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim compname As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim addr As HisabSys.Reports.tDocuTbl = oTable.GetNew

        Dim billno As HisabSys.Reports.tDocuTbl = oTable.GetNew

        Dim dlno As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim regno1 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Caddr As HisabSys.Reports.tDocuTbl = oTable.GetNew

        Dim cTIN As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim cR_TIN As HisabSys.Reports.tDocuTbl = oTable.GetNew

        Dim linedl As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim linereg As HisabSys.Reports.tDocuTbl = oTable.GetNew

        Dim dblLine As HisabSys.Reports.tDocuTbl = oTable.GetNew

        ' Each header line has two cells. The left cell is 400 wide and holds company information;
        ' the right cell is 100 wide and holds memo or customer information.
        With compname
            .Text = BusinessData.Options.Company.Name
            .Font = New Drawing.Font("Arial", 12, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With billno
            ' The memo number and date sit on the same line as the company name, in the right-hand
            ' cell.
            .Text = "Memo No. " & VoucherID & "  Memo Date : " & JournalDt
            .Font = New Drawing.Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With company
            .Cols.Add(compname)
            .Cols.Add(billno)
        End With

        With addr
            .Text = BusinessData.Options.Company.Address1
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With Caddr
            .Text = t1
            .Font = New Drawing.Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With
        With linedl
            .Cols.Add(addr)
            .Cols.Add(Caddr)
        End With

        With cTIN
            .Text = BusinessData.Options.Company.Address2
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With
        With cR_TIN
            .Text = GrLrNo & " [Route : " & routename & "]"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With linereg
            .Cols.Add(cTIN)
            .Cols.Add(cR_TIN)
        End With


        With dlno
            .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With
        With regno1
            ' The trimmed buyer number's length decides the label. Fifteen characters print as
            ' GSTN, ten as PAN, and any other length prints "GSTN : N/A". The DL number is
            ' appended in every case.
            If Len(gstin.ToString.Trim) = 15 Then
                .Text = "GSTN : " & gstin & " ::  DL : " & regno.ToString
            ElseIf Len(gstin.ToString.Trim) = 10 Then
                .Text = "PAN : " & gstin & " ::  DL : " & regno.ToString
            Else
                .Text = "GSTN : N/A ::  DL : " & regno.ToString
            End If
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With
        With dblLine
            .Cols.Add(dlno)
            .Cols.Add(regno1)
        End With

        ' These five header rows and the heading row are added to the first page with ToTable.
        ' They are then passed to ToRepeat in the same order, so both calls must be kept in step
        ' when a header row is added or removed.
        oTable.ToTable(maincaption, 0)
        oTable.ToTable(company, 0)
        oTable.ToTable(linedl, 0)
        oTable.ToTable(linereg, 0)
        oTable.ToTable(dblLine, 0)

        Dim head As HisabSys.Reports.tDocuTbl = oTable.GetClone(groupHead)
        Dim headfont As Font = oTable.Font2Font(oFont, FontStyle.Bold)
        With head
            ' Indices 0 to 12 match the thirteen cells added to groupHead. Adding or removing a
            ' column means updating these font and border lists, as well as the detail-row indices
            ' below, which stop at 11.
            .Cols(0).Font = headfont
            .Cols(1).Font = headfont
            .Cols(2).Font = headfont
            .Cols(3).Font = headfont
            .Cols(4).Font = headfont
            .Cols(5).Font = headfont
            .Cols(6).Font = headfont
            .Cols(7).Font = headfont
            .Cols(8).Font = headfont
            .Cols(9).Font = headfont
            .Cols(10).Font = headfont
            .Cols(11).Font = headfont
            .Cols(12).Font = headfont
        End With


        With head
            .Cols(0).CellBorder = eCellBorder.topbottom
            .Cols(1).CellBorder = eCellBorder.topbottom
            .Cols(2).CellBorder = eCellBorder.topbottom
            .Cols(3).CellBorder = eCellBorder.topbottom
            .Cols(4).CellBorder = eCellBorder.topbottom
            .Cols(5).CellBorder = eCellBorder.topbottom
            .Cols(6).CellBorder = eCellBorder.topbottom
            .Cols(7).CellBorder = eCellBorder.topbottom
            .Cols(8).CellBorder = eCellBorder.topbottom
            .Cols(9).CellBorder = eCellBorder.topbottom
            .Cols(10).CellBorder = eCellBorder.topbottom
            .Cols(11).CellBorder = eCellBorder.topbottom
            .Cols(12).CellBorder = eCellBorder.topbottom
        End With

        oTable.ToTable(head, 0)


        oTable.ToRepeat(maincaption)
        oTable.ToRepeat(company)
        oTable.ToRepeat(linedl)
        oTable.ToRepeat(linereg)
        oTable.ToRepeat(dblLine)
        oTable.ToRepeat(head)

        ' The loop walks the Rows of the binding source's underlying data source, not its current
        ' view. Every row in that table becomes one detail line, in table order.
        For Each dtRow As DataRow In BsItemLedger.DataSource.Rows
            Dim Qty As String = oTable.FormatDec(dtRow("qty"), 1)
            Dim freeQty As String = oTable.FormatDec(dtRow("freeqty"), 1)
            ' The item name is cut to 23 characters. When DrugType is present, the name is cut to
            ' 20 and followed by the first two DrugType characters in brackets, which is at most
            ' 24 characters.
            Dim desc As String = "  " & ModuleSystem.Left(dtRow("nm").ToString, 23)
            Dim Hsn As String = ""

            If dtRow("HSN").ToString.Trim = "" Then
                Hsn = ""
            Else
                Hsn = ModuleSystem.Left(dtRow("hsn").ToString.Trim, 6)
            End If

            Dim Mfg As String = ""
            ' MFG is shortened to its first 4 characters, and HSN to its first 6. Batch is cut to
            ' 11 characters after trimming.
            If Len(dtRow("MFG").ToString) > 4 Then
                Mfg = dtRow("MFG").ToString.Substring(0, 4)
            Else
                Mfg = dtRow("MFG").ToString
            End If

            Dim BatchNo As String = ModuleSystem.Left(dtRow("mybatch").ToString.Trim, 11)
            Dim expiry As String = ""
            If dtRow("expdt").ToString <> "" Then
                ' A non-empty expdt is printed as a two-digit month and two-digit year separated
                ' by a slash. An empty value leaves the Exp column blank.
                expiry = CDate(dtRow("expdt")).ToString("MM/yy")
            Else
                expiry = ""
            End If

            Dim mrp As String = oTable.FormatDec(dtRow("mrpall"), 2)
            Dim rate As String = ""

            ' Rate spreads gross_amt over paid plus free units. For example, gross_amt 100 with
            ' qty 8 and freeqty 2 gives 10.00. If gross_amt is zero or less, or there are no
            ' units, the rate prints as "0" and no division takes place.
            If dtRow("gross_amt") > 0 And (dtRow("qty") + dtRow("freeqty")) > 0 Then
                rate = oTable.Tools.FormatDec(dtRow("gross_amt") / (dtRow("qty") + dtRow("freeqty")), 2)
            Else
                rate = "0"
            End If

            Dim gst As String = oTable.FormatDec(dtRow("taxpercent"), 0)
            Dim nett As String = ""

            ' Nett is worked out the same way from NetAmt. For example, NetAmt 118 over 8 + 2
            ' units gives 11.80. The Amount column shows NetAmt itself at two decimals.
            If dtRow("NetAmt") > 0 And (dtRow("qty") + dtRow("freeqty")) > 0 Then
                nett = oTable.Tools.FormatDec(dtRow("NetAmt") / (dtRow("qty") + dtRow("freeqty")), 2)
            Else
                nett = "0"
            End If

            Dim gross As String = oTable.FormatDec(dtRow("NetAmt"), 2)
            Dim reMarks As String = dtRow("remarks").ToString.Trim
            Dim DrugType As String = dtRow("DrugType").ToString.Trim

            ' Both branches assign the description and MRP fonts, so an underline or bold font set
            ' for the previous item does not carry over. A line with remarks gets underlined
            ' description and MRP. A DrugType then switches the description font to bold.
            If Len(reMarks) > 0 Then
                hdesc.Font = New Drawing.Font("Arial", 8, FontStyle.Underline)
                hMrp.Font = New Drawing.Font("Arial", 9, FontStyle.Underline)
            Else
                hdesc.Font = New Drawing.Font("Arial", 8, FontStyle.Regular)
                hMrp.Font = New Drawing.Font("Arial", 9, FontStyle.Regular)
            End If

            If Len(DrugType) > 0 Then
                desc = "  " & ModuleSystem.Left(dtRow("nm").ToString, 20) & "(" & ModuleSystem.Left(dtRow("DrugType").ToString, 2) & ")"
                hdesc.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
            End If

            ' Each detail row has twelve cells, hQty through hAmount, without hSpace. Its column
            ' indices therefore run from 0 to 11, matching the text assignments below.
            Dim details As HisabSys.Reports.tDocuTbl = oTable.GetNew
            With details
                .Cols.Add(hQty)
                .Cols.Add(hFree)
                .Cols.Add(hdesc)
                .Cols.Add(hHsn)
                .Cols.Add(hMfg)
                .Cols.Add(hbatch)
                .Cols.Add(hExp)
                .Cols.Add(hMrp)
                .Cols.Add(hRate)
                .Cols.Add(hGST)
                .Cols.Add(hNett)
                .Cols.Add(hAmount)
            End With

            With details
                .Cols(0).Text = Qty
                .Cols(1).Text = freeQty
                .Cols(1).SkipAsNumber = True

                .Cols(2).Text = desc
                .Cols(3).Text = Hsn
                .Cols(3).DecPlace = 0

                .Cols(4).Text = Mfg
                .Cols(5).Text = BatchNo
                .Cols(5).DecPlace = 0
                .Cols(5).SkipAsNumber = True
                .Cols(6).Text = expiry

                ' The Underline flags follow the same remarks test as the fonts above. The
                ' description and MRP cells are set in both branches for every item.
                If Len(reMarks) > 0 Then
                    .Cols(2).Underline = True
                    .Cols(7).Underline = True
                Else
                    .Cols(2).Underline = False
                    .Cols(7).Underline = False
                End If


                .Cols(7).Text = mrp
                .Cols(8).Text = rate
                .Cols(9).Text = gst
                .Cols(9).DecPlace = 1
                .Cols(10).Text = nett
                .Cols(10).DecPlace = 2
                .Cols(11).Text = gross
            End With

            oTable.ToTable(details, 0)
        Next

        ' The summary grid is built from pairs of label and value cells. The same eight cell
        ' objects serve groupHead2 and then groupHead3. Their text is rewritten between the two
        ' ToSummary calls, and only the border style differs between the rows.
        Dim StandardNumbers As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim StandardNumbersTitle As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Weight As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Weight_Title As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Freight As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Freight_title As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim PagerNo As HisabSys.Reports.tDocuTbl = oTable.GetNew

        With StandardNumbersTitle
            .Text = "Tot Items"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With StandardNumbers
            .Text = "Taxable Amt"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Weight_Title
            .Text = "Tot ED"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Weight
            .Text = "Tot Free"
            .Align = eHoriAlign.Right
            .Width = 90
        End With


        With Freight_title
            .Text = "Tot GST"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Freight
            .Text = ""
            .Width = 90
        End With
        With PagerNo
            .Text = "Gross Total"
            .Align = eHoriAlign.Right
            .Width = 160
        End With
        Dim headerAmt As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With headerAmt
            ' headerAmt starts as the trade total. It is set to the summed NetAmt before the first
            ' summary row is added, and to the Add amount before the second.
            .Text = o.FormatDec(totTradePrice, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        Dim groupHead2 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With groupHead2
            .Cols.Add(StandardNumbersTitle)
            .Cols.Add(StandardNumbers)
            .Cols.Add(Weight_Title)
            .Cols.Add(Weight)
            .Cols.Add(Freight_title)
            .Cols.Add(Freight)
            .Cols.Add(PagerNo)
            .Cols.Add(headerAmt)
        End With

        With groupHead2
            .Cols(0).CellBorder = eCellBorder.top
            .Cols(1).CellBorder = eCellBorder.top
            .Cols(2).CellBorder = eCellBorder.top
            .Cols(3).CellBorder = eCellBorder.top
            .Cols(4).CellBorder = eCellBorder.top
            .Cols(5).CellBorder = eCellBorder.top
            .Cols(6).CellBorder = eCellBorder.top
            .Cols(7).CellBorder = eCellBorder.top
        End With

        ' First summary row: captions in proper case with a top border. The tax caption pair
        ' depends on totalOtherState: two captions for intra-state, or IGST with a blank partner
        ' cell for other-state bills.
        StandardNumbersTitle.Text = oTable.GetCasing("Tot Items", eStrngCase.Proper)
        StandardNumbers.Text = oTable.GetCasing("Taxable AMT", eStrngCase.Proper)
        If totalOtherState = False Then
            Weight_Title.Text = "Tot CGST"
            Weight.Text = "Tot SGST"
        Else
            Weight_Title.Text = "Tot IGST"
            Weight.Text = ""
        End If

        Freight_title.Text = "Tot GST"
        PagerNo.Text = oTable.GetCasing("Gross Total", eStrngCase.Proper)
        headerAmt.Text = o.FormatDec(totAmount, 2)

        oTable.ToSummary(groupHead2)

        Dim groupHead3 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With groupHead3
            .Cols.Add(StandardNumbersTitle)
            .Cols.Add(StandardNumbers)
            .Cols.Add(Weight_Title)
            .Cols.Add(Weight)
            .Cols.Add(Freight_title)
            .Cols.Add(Freight)
            .Cols.Add(PagerNo)
            .Cols.Add(headerAmt)
        End With

        With groupHead3
            .Cols(0).CellBorder = eCellBorder.none
            .Cols(1).CellBorder = eCellBorder.none
            .Cols(2).CellBorder = eCellBorder.none
            .Cols(3).CellBorder = eCellBorder.none
            .Cols(4).CellBorder = eCellBorder.none
            .Cols(5).CellBorder = eCellBorder.none
            .Cols(6).CellBorder = eCellBorder.none
            .Cols(7).CellBorder = eCellBorder.none
        End With


        ' Second summary row: item count, taxable amount from the master, tax, total GST, then the
        ' Add caption with AddAmt.
        StandardNumbersTitle.Text = o.FormatDec(totItems, 0)
        StandardNumbers.Text = o.FormatDec(JournalGrossAmt, 2)

        If totalOtherState = False Then
            ' Intra-state tax is split evenly. For example, TaxAmt 36.50 prints 18.25 as CGST and
            ' 18.25 as SGST. For an other-state bill, the full 36.50 prints as IGST and the SGST
            ' cell is blank.
            Weight_Title.Text = o.FormatDec(TaxAmt / 2, 2)
            Weight.Text = o.FormatDec(TaxAmt / 2, 2)
        Else
            Weight_Title.Text = o.FormatDec(TaxAmt, 2)
            Weight.Text = ""
        End If

        Freight_title.Text = o.FormatDec(TaxAmt, 2)
        PagerNo.Text = o.GetCasing(AddBillDesc, eStrngCase.Proper)
        headerAmt.Text = o.FormatDec(AddAmt, 2)

        oTable.ToSummary(groupHead3)


        ' Third summary row: free goods valued at MRP, two empty cells, a Total MRP caption, then
        ' the Less caption with LessAmt.
        Dim StandardNumbersTitle1 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim weight0 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Numbers As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Numbers0 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Freight0 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim PagerNo0 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Numbers1 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim adjAmt1 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With StandardNumbersTitle1
            .Text = "Tot Free"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With weight0
            .Text = weight0.FormatDec(TotFreeAmt, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With
        With Numbers
            .Text = " "
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Numbers0
            .Text = ""
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With
        With Freight0
            .Text = "Total MRP"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With PagerNo0
            .Text = PagerNo0.GetCasing(LessBillDesc, eStrngCase.Proper)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 250
        End With
        With Numbers1
            .Text = Numbers1.FormatDec(LessAmt, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With


        Dim groupAmt1 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With groupAmt1
            .Cols.Add(StandardNumbersTitle1)
            .Cols.Add(weight0)
            .Cols.Add(Numbers)
            .Cols.Add(Numbers0)
            .Cols.Add(Freight0)
            .Cols.Add(PagerNo0)
            .Cols.Add(Numbers1)
        End With

        oTable.ToSummary(groupAmt1)

        ' Fourth summary row: the adjustment caption and amount, the total MRP value under the
        ' Total MRP caption above, then Round Off with its amount. Several With blocks set
        ' placeholder text, and the assignments just before ToSummary replace it.
        Dim AdjDesc As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim blank As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim adjvalue As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim headerAmt0 As HisabSys.Reports.tDocuTbl = oTable.GetNew

        With AdjDesc
            .Text = "Adjustment"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 270
        End With

        With adjAmt1
            ' This discount total is replaced by AdjAmt before the row is added, so the printed
            ' cell shows the adjustment amount.
            .Text = adjAmt1.FormatDec(Math.Abs(totIdisc), 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With
        With adjvalue
            .Text = adjvalue.FormatDec(TotMRP, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With blank
            .Text = blank.GetCasing(LessBillDesc, eStrngCase.Proper)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 250
        End With

        With headerAmt0
            .Text = headerAmt0.FormatDec(LessAmt, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        Dim groupAmt As HisabSys.Reports.tDocuTbl = oTable.GetNew

        With groupAmt
            .Cols.Add(AdjDesc)
            .Cols.Add(adjAmt1)
            .Cols.Add(adjvalue)
            .Cols.Add(blank)
            .Cols.Add(headerAmt0)
        End With

        AdjDesc.Text = o.GetCasing(AdjBillDesc, eStrngCase.Proper)
        adjAmt1.Text = o.FormatDec(AdjAmt, 2)
        adjvalue.Text = o.FormatDec(TotMRP, 2)
        blank.Text = "Round Off"
        headerAmt0.Text = o.FormatDec(RoundOffAmt, 2)

        oTable.ToSummary(groupAmt)

        ' Numbers, already used as a blank cell in the third summary row, is widened to 600. It is
        ' reused as the remarks or balance cell at the start of the NETT row.
        With Numbers
            .Text = ""
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 600
        End With

        'Print Balance on Bill----------------------------------------

        Dim createBalance As Decimal
        ' When the balance option is on, the credit account's NetBalance is read from
        ' AccLedgerList. This needs a current BsMaster row to supply CrAccID.
        If oOPTION1.PrintBalanceOnBill Then
            createBalance = 0
            createBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current("CrAccID")).ToString, eConnString.BussinessOrData)
            If IsDBNull(createBalance) Then
            Else
                If createBalance <> 0 Then
                    createBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current("CrAccID")).ToString, eConnString.BussinessOrData)
                Else
                    createBalance = 0
                End If
            End If

            ' Four outcomes are possible. Zero balance with remarks prints the remarks alone. A
            ' balance without remarks prints the balance sentence. Both present prints the
            ' balance, then "::", then the remarks. Both empty leaves the cell blank from the With
            ' block above.
            If createBalance = 0 And Len(JournalRemarks) > 0 Then
                Numbers.Text = JournalRemarks
            ElseIf Len(JournalRemarks) = 0 And createBalance <> 0 Then
                Numbers.Text = "Last ledger Balance is " & oTable.FormatDec(createBalance, 2).ToString
            ElseIf createBalance <> 0 And Len(JournalRemarks) > 0 Then
                Numbers.Text = "Last ledger Balance is " & oTable.FormatDec(createBalance, 2).ToString & " :: " & JournalRemarks
            End If
        Else
            If Len(JournalRemarks) > 0 Then
                Numbers.Text = JournalRemarks
            Else
                Numbers.Text = ""
            End If
        End If

        ' NETT row: the remarks or balance cell, a 100-wide caption, and GrossAmt in bold in the
        ' cell that held the Less caption.
        Freight0.Width = 100
        Freight0.Text = "NETT (Round)"
        PagerNo0.Text = o.FormatDec(GrossAmt, 2)
        PagerNo0.Bold = True
        Dim ActualBalance0 As HisabSys.Reports.tDocuTbl = oTable.GetNew

        With ActualBalance0
            .Cols.Add(Numbers)
            .Cols.Add(Freight0)
            .Cols.Add(PagerNo0)
        End With
        oTable.ToSummary(ActualBalance0)

        Dim NofItems As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim spaced1 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        Dim Authority As HisabSys.Reports.tDocuTbl = oTable.GetNew

        With NofItems
            ' NumSpell writes GrossAmt in words. This is the same amount shown beside NETT
            ' (Round).
            .Text = NofItems.NumSpell(Val(GrossAmt))
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 445
        End With

        With spaced1
            .Text = "E. & O. E."
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 65
        End With

        With Authority
            ' Five trailing spaces keep the signature text away from the right edge of its
            ' right-aligned cell.
            .Text = "For " & BusinessData.Options.Company.Name & Space(5)
            .Font = New Drawing.Font("Arial", 10, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Right
        End With

        Dim Last_Total1 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With Last_Total1
            .Cols.Add(NofItems)
            .Cols.Add(spaced1)
            .Cols.Add(Authority)
        End With

        oTable.ToSummary(Last_Total1)

        Dim Last_Total2 As HisabSys.Reports.tDocuTbl = oTable.GetNew
        With Last_Total2
            ' Configured bill remarks take priority over the last-payment note. The note appears
            ' only when there are no bill remarks and a positive last payment was found. It shows
            ' RsSymbol, the amount, the date as day-month-year, and that payment's remarks.
            If Len(oOPTION1.billRemarks) > 0 Then
                .Text = "[Powered by Hisab] :: " & oOPTION1.billRemarks
            Else
                If lastPayment > 0 Then
                    .Text = "[Powered by Hisab] :: Last payment received " & .RsSymbol.ToString & " " & lastPayment.ToString & "  Date : " & lastpaymentDT.ToString("dd-MM-yyyy") & " " & lastpaymentremarks
                Else
                    .Text = "[Powered by Hisab]"
                End If
            End If
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 700
        End With

        ' The footer line is wrapped in a row of its own, so ToSummary receives a row holding one
        ' 700-wide cell.
        Dim gst2 = oTable.GetNew
        With gst2
            .Cols.Add(Last_Total2)
        End With
        oTable.ToSummary(gst2)

        ' TableStop is called once, after every ToTable, ToRepeat and ToSummary call. Rows added
        ' after this call would not be part of this invoice.
        oTable.TableStop()

        ' eStatus is never changed after being set to NA, so callers always receive NA. The
        ' printed report is the real output.
        Return eStatus
    End Function
End Class
End Namespace
