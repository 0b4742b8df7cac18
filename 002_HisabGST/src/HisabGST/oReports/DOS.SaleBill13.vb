' Builds a sale invoice for one journal as a fixed-width character table on a Reports.DosTable.
' SaleBill13 takes the journal id and three binding sources positioned on the bill's master,
' transaction and item-ledger rows. It adds SQL lookups for item totals, discounts, credit days,
' the last receipt and the ledger balance. It then emits rows in a set order: header rows, column
' headings, the rows that repeat on each page, one row per item, summary and footer bands, and
' finally TableStop. Row objects are built once and then reused and rewritten between emits. Any
' exception goes to ShowError.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabGST.ModuleMain1
Imports HisabGST.HisabError.clsCommon
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


Namespace HisabGST.oReports
Partial Public Class DOS


    ''' <summary>
    ''' BsMaster and BsItemLedger must each have a current row, because their Current is read before
    ''' any Count check (for example for CrAccID, OtherState and RegNo). BsItemLedger.DataSource
    ''' must expose Rows, since the item loop walks it as a DataTable.
    ''' </summary>
    Sub SaleBill13(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
        Try
            Dim dosPage As eRepoStatus = eRepoStatus.NA
            ' Page setup uses the HisabBill paper with a 20-unit margin on three sides and 0 on
            ' the first. Automatic page numbering is configured but left switched off.
            Dim oPgSettings As New Reports.tPgSettings
            With oPgSettings
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With
            ' The report is keyed by the journal id as text and printed at 12 characters per inch.
            ' The column widths below are chosen to fit that pitch.
            Dim oBillReport As New Reports.DosTable(journalID.ToString, oPgSettings, eDotPitch.CPI12)
            With oBillReport
                .ShowMarginBoundsInPreview = True
                Dim obVoucherTitle As Reports.tDosTbl
                Dim obTitle As Reports.tDosTbl


                ' obTitle is only a template row. The other header rows are cloned from it, and
                ' its own "Row Template" text is never emitted.
                obTitle = .GetNew()

                With obTitle
                    .Text = "Row Template"
                End With
                ' The invoice title is a clone of the template, centred and printed enlarged.
                ' SkipFullCompress keeps it out of full compression.
                obVoucherTitle = .GetClone(obTitle, " TAX INVOICE")
                With obVoucherTitle
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Enlarged
                    .SkipFullCompress = True
                End With


                Dim OtherState As Boolean = False

                Dim Ctotbill As Decimal = 0
                Dim Cbillno As String = ""
                Dim cBilldate As String = ""
                Dim cdueDate As String = ""
                Dim creditDays As Integer = 0

                ' Credit days come from N1 in accDetails for the bill's credit account. A missing
                ' row or NULL converts to an empty string, which Val turns into 0, so the due date
                ' then equals the bill date.
                creditDays = Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))


                ' Bill number, bill date and amount are read only when a master row exists.
                ' Otherwise they stay empty or zero on the printed header.
                If Not BsMaster Is Nothing Then
                    If BsMaster.Count > 0 Then
                        Ctotbill = CDec(BsMaster.Current("dr_amt"))
                        Cbillno = CStr(BsMaster.Current("voucher_id"))
                        cBilldate = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                        ' The due date is the journal date plus creditDays. For example, 30 credit
                        ' days gives a date 30 days after journal_dt, formatted by Tools.DateAny.
                        cdueDate = .Tools.DateAny(DateAdd(DateInterval.Day, creditDays, CDate(BsMaster.Current("journal_dt"))))
                    End If
                End If

                Dim regNo As String = ""
                Dim billExtn As String = ""
                Dim baseAmt As Decimal = 0                  ' Total Item Value less Status Discount/ED
                Dim addAmt As Decimal = 0
                Dim lessAmt As Decimal = 0
                Dim roundOffAmt As Decimal = 0
                Dim customerName As String = ""
                Dim customerAddress As String = ""
                Dim carrater As Integer = 0
                Dim baseAmtMRP As Decimal = 0
                Dim baseAmtTRD As Decimal = 0       ' Total Item Value less Status Discount/ED
                Dim baseAmtED As Decimal = 0        ' Total ED 
                Dim baseAmtFRE As Decimal = 0
                Dim totDisc1 As Decimal = 0
                Dim totDisc2 As Decimal = 0
                Dim totDisc As Decimal = 0
                Dim totTaxAmt As Decimal = 0
                Dim netAmt As Decimal = 0           ' Item Amount

                ' OtherState decides whether the summary shows IGST alone or splits tax into CGST
                ' and SGST.
                OtherState = BsItemLedger.Current("OtherState")
                regNo = BsItemLedger.Current("RegNo").ToString

                ' A single aggregate row gives the item count, MRP value, net amount, trade value,
                ' ED, free-goods value and tax. If the journal has no itemtran rows, COUNT is 0
                ' but the SUMs are NULL, and CDec on DBNull throws into the Catch.
                Dim strSql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                Using rdrTotals As SqlDataReader = oSQL.Run.Reader(strSql, eConnString.BussinessOrData)
                    If rdrTotals.HasRows Then
                        While rdrTotals.Read()
                            carrater = CInt(rdrTotals("totCount"))
                            baseAmtMRP = CDec(rdrTotals("totMRP"))
                            netAmt = CDec(rdrTotals("totAmount"))
                            baseAmtTRD = CDec(rdrTotals("totTrade"))
                            baseAmtED = CDec(rdrTotals("totED"))
                            baseAmtFRE = CDec(rdrTotals("totFree"))
                            totTaxAmt = CDec(rdrTotals("totTax"))
                        End While
                    End If
                End Using

                ' Each item discount is percent × (billRate − EDamt) × qty / 100. For example, 10%
                ' on a rate of 55 with ED 5 and qty 4 gives 10 × 50 × 4 × 0.01 = 20. The same NULL
                ' rule applies when there are no rows.
                totDisc1 = CDec(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                totDisc2 = CDec(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                totDisc = totDisc1 + totDisc2

                Dim AddDescription, LessDescription, AdjDescription As String
                Dim shipAddress1, shipAddress2 As String
                AddDescription = "Add"
                LessDescription = "Less"
                AdjDescription = ""
                shipAddress1 = ""
                shipAddress2 = ""
                Dim BillAdjAmt As Decimal = 0
                Dim lastRcvdDate As Date = Now
                Dim lastRcvdAmount As Decimal = 0
                Dim lastRcvdRemarks As String = ""

                ' Amounts, customer details, descriptions and the last receipt are read only when
                ' the transaction source has a current row. Otherwise the "Add"/"Less" labels and
                ' zero amounts set above are used.
                If Not BsTran Is Nothing Then
                    If BsTran.Count > 0 Then
                        baseAmt = CDec(BsTran.Current("GrossAmt"))
                        addAmt = CDec(BsTran.Current("AddAmt"))
                        lessAmt = CDec(BsTran.Current("LessAmt"))
                        roundOffAmt = CDec(BsTran.Current("RoundOffAmt"))
                        ' Customer name and address come from the T1 and T11 fields of the
                        ' transaction row.
                        customerName = CStr(BsTran.Current("T1"))
                        customerAddress = CStr(BsTran.Current("T11"))

                        ' The "Add "/"Less " prefix is joined before the length test, so these
                        ' labels always carry the prefix. A blank AdjDescription falls back to
                        ' "Adjustment".
                        AddDescription = "Add " + BsTran.Current("AddDescription").ToString.Trim
                        LessDescription = "Less " + BsTran.Current("LessDescription").ToString.Trim
                        AdjDescription = BsTran.Current("AdjDescription").ToString.Trim
                        AddDescription = IIf(AddDescription.Length > 0, AddDescription, "Add")
                        LessDescription = IIf(LessDescription.Length > 0, LessDescription, "Less")
                        AdjDescription = IIf(AdjDescription.Length > 0, AdjDescription, "Adjustment")

                        BillAdjAmt = CDec(BsTran.Current("AdjAmt"))
                        ' shipAddress1 takes the item ledger's RouteName and prints as "Ref by".
                        ' shipAddress2 takes the journal remarks, which later feed the footer
                        ' notes.
                        shipAddress1 = BsItemLedger.Current("RouteName")

                        shipAddress2 = BsMaster.Current("journal_remarks")

                        ' This fetches the most recent Receive or Journal entry for the same
                        ' credit account, newest journal_dt first. With no such entry,
                        ' lastRcvdAmount stays 0 and the footer omits the payment line.
                        Using drx As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                            If drx.Rows.Count > 0 Then
                                lastRcvdDate = CDate(drx.Rows(0)("journal_dt").ToString)
                                lastRcvdAmount = CDec(Val(drx.Rows(0)("dr_amt").ToString))
                                lastRcvdRemarks = drx.Rows(0)("journal_remarks").ToString
                            End If
                        End Using

                    End If
                End If

                Dim C5 As String = ""
                C5 = BsItemLedger.Current("CrAcGSTN").ToString

                Dim obAddress1 As Reports.tDosTbl
                Dim obAddress2 As Reports.tDosTbl
                Dim obAddress3 As Reports.tDosTbl
                Dim obAddress4 As Reports.tDosTbl
                Dim obAddress5 As Reports.tDosTbl

                ' Header row one has two bold, left-aligned columns of 35 and 55 characters: the
                ' company name, then memo number and date.
                obAddress1 = .GetClone(obTitle, "TITLE2")
                obAddress2 = .GetClone(obTitle)
                obAddress3 = .GetClone(obTitle)

                With obAddress1
                    .Cols.Add(obAddress2)
                    .Cols.Add(obAddress3)

                    .Cols(0).SetColumnAttribs(35, False)
                    .Cols(1).SetColumnAttribs(55, False)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Name
                    .Cols(1).Text = "  Memo No: " + Cbillno + " Date:" + cBilldate
                End With

                ' obAddress2 and obAddress3 are reassigned here. The earlier objects stay attached
                ' as columns of obAddress1, and these new clones form header row two (45 + 50
                ' characters, compressed).
                obAddress2 = .GetClone(obTitle, "TITLE3")
                obAddress3 = .GetClone(obTitle)
                obAddress4 = .GetClone(obTitle)

                With obAddress2
                    .Cols.Add(obAddress3)
                    .Cols.Add(obAddress4)

                    .Cols(0).SetColumnAttribs(45, False)
                    .Cols(1).SetColumnAttribs(50, False)

                    .Cols(0).EscCode = eEscPrint.Compressed
                    .Cols(1).EscCode = eEscPrint.Compressed

                    .Cols(1).Align = eHoriAlign.Left

                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Customer: " + customerName
                End With

                obAddress5 = .GetClone(obAddress2, "TITLE4")
                With obAddress5
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " + customerAddress
                End With

                Dim obAddress6 As Reports.tDosTbl
                ' Also cloned from obAddress2. This row pairs the company tin and DL number with
                ' the "Ref by" route name.
                obAddress6 = .GetClone(obAddress2, "TITLE5")
                With obAddress6
                    .Cols(0).Text = BusinessData.Options.Company.tin + "  DL: " + BusinessData.Options.Company.dl_no
                    .Cols(1).Text = "Ref by: " + shipAddress1
                End With

                ' Header rows are emitted in print order. The repeated set further down mirrors
                ' this list except obAddress6.
                .ToTable(obVoucherTitle)
                .ToTable(obAddress1)
                .ToTable(obAddress2)
                .ToTable(obAddress5)
                .ToTable(obAddress6)

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                Dim dQty As String = "Qty"
                Dim dPrdName As String = "Description "
                Dim dMfg As String = "MFG"
                Dim dExp As String = "Exp"
                Dim dBatch As String = "Batch"
                Dim dHsn As String = "HSN"
                Dim dMRP As String = "MRP"
                Dim dRate As String = "Rate"
                Dim dGST As String = "GST"
                Dim dNet As String = "Nett"
                Dim dAmount As String = "Amount"

                ' GetLine(0) supplies the horizontal rule used above and below the column headings
                ' and again before the summary.
                Dim obTopLine As Reports.tDosTbl = .GetLine(0)
                Dim obColes As Reports.tDosTbl
                obColes = .GetClone(obTitle)
                With obColes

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

                    ' The eleven item columns total 94 characters: 6+25+4+6+11+5+8+7+5+8+9. The
                    ' truncations in the loop (name 24, MFG 3, HSN 4, batch 10) keep each value at
                    ' least one character inside its width.
                    .Cols(0).SetColumnAttribs(6, False)
                    .Cols(1).SetColumnAttribs(25, False)
                    .Cols(2).SetColumnAttribs(4, False)
                    .Cols(3).SetColumnAttribs(6, True)
                    .Cols(4).SetColumnAttribs(11, True)
                    .Cols(5).SetColumnAttribs(5, True)
                    .Cols(6).SetColumnAttribs(8, True)
                    .Cols(7).SetColumnAttribs(7, True)
                    .Cols(8).SetColumnAttribs(5, True)
                    .Cols(9).SetColumnAttribs(8, True)
                    .Cols(10).SetColumnAttribs(9, True)

                    .Cols(0).Text = dQty
                    .Cols(1).Text = dPrdName
                    .Cols(2).Text = dMfg
                    .Cols(3).Text = dExp
                    .Cols(4).Text = dBatch
                    .Cols(5).Text = dHsn
                    .Cols(6).Text = dMRP
                    .Cols(7).Text = dRate
                    .Cols(8).Text = dGST
                    .Cols(9).Text = dNet
                    .Cols(10).Text = dAmount

                End With

                ' The headings are framed by rules in the body. ToRepeat then registers the title,
                ' header rows, rules and headings for reprinting on later pages.
                .ToTable(obTopLine)
                .ToTable(obColes)
                .ToTable(obTopLine)
                .ToRepeat(obVoucherTitle)
                .ToRepeat(obAddress1)
                .ToRepeat(obAddress2)
                .ToRepeat(obAddress5)
                .ToRepeat(obTopLine)
                .ToRepeat(obColes)
                .ToRepeat(obTopLine)

                Dim icount As Integer = 0

                Dim drRow As DataRow
                ' One obColes object is reused for every item. Its cells, and the escape codes of
                ' the name and rate columns, are rewritten before each ToTable call, so every row
                ' carries only its own values.
                For Each drRow In BsItemLedger.DataSource.Rows
                    ' A non-empty remark prints that item's name and rate in bold. Otherwise they
                    ' are set back to compressed, so bold does not carry over to the next item.
                    If Len(drRow("remarks").ToString.Trim) > 0 Then
                        obColes.Cols(1).EscCode = eEscPrint.Bold
                        obColes.Cols(7).EscCode = eEscPrint.Bold
                    Else
                        obColes.Cols(1).EscCode = eEscPrint.Compressed
                        obColes.Cols(7).EscCode = eEscPrint.Compressed
                    End If
                    ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                    ' "ABC" and a gap stays before the next column.
                    If Len(drRow("MFG").ToString) > 3 Then
                        dMfg = drRow("MFG").ToString.Substring(0, 3)
                    Else
                        dMfg = drRow("MFG").ToString
                    End If

                    ' The batch keeps its last 10 characters. For example, "ABCDEFGHIJKL" prints
                    ' as "CDEFGHIJKL".
                    dBatch = Microsoft.VisualBasic.Right(drRow("mybatch").ToString, 10)
                    ' The expiry prints as two-digit month and two-digit year. An empty expdt
                    ' leaves the cell blank instead of attempting CDate.
                    If drRow("expdt").ToString <> "" Then
                        dExp = CDate(drRow("expdt")).ToString("MM/yy")
                    Else
                        dExp = ""
                    End If

                    ' Names longer than 24 characters are cut to fit the 25-wide column.
                    If Len(drRow("nm").ToString) > 24 Then
                        dPrdName = drRow("nm").ToString.Substring(0, 24)
                    Else
                        dPrdName = drRow("nm").ToString
                    End If
                    ' Quantity prints with one decimal place; MRP and rate print with two.
                    dQty = .Tools.FormatDec(CDec(drRow("qty")), 1)

                    ' The HSN code is cut to its first four characters when its trimmed length
                    ' exceeds 4, to fit the 5-wide column.
                    If Len(drRow("hsn").ToString.Trim) > 4 Then
                        dHsn = drRow("hsn").ToString.Substring(0, 4)
                    Else
                        dHsn = drRow("hsn").ToString
                    End If
                    dMRP = .Tools.FormatDec(CDec(drRow("mrpall")), 2)
                    dRate = .Tools.FormatDec(CDec(drRow("billrate")), 2)
                    dGST = .Tools.FormatDec(CDec(drRow("taxpercent")), 1)

                    ' Net is the line amount spread over paid plus free units. For example, NetAmt
                    ' 100 with qty 8 and freeqty 2 gives 100 / 10 = 10.00. A zero amount or zero
                    ' total units prints "0", which avoids dividing by zero.
                    If drRow("NetAmt") > 0 And (drRow("qty") + drRow("freeqty")) > 0 Then
                        dNet = .Tools.FormatDec(CDec(drRow("NetAmt") / (drRow("qty") + drRow("freeqty"))), 2)
                    Else
                        dNet = "0"
                    End If
                    dAmount = .Tools.FormatDec(CDec(drRow("NetAmt")), 2)

                    With obColes
                        .Cols(0).Text = dQty
                        .Cols(1).Text = dPrdName
                        .Cols(2).Text = dMfg
                        .Cols(3).Text = dExp
                        .Cols(4).Text = dBatch
                        .Cols(5).Text = dHsn
                        .Cols(6).Text = dMRP
                        .Cols(7).Text = dRate
                        .Cols(8).Text = dGST
                        .Cols(9).Text = dNet
                        .Cols(10).Text = dAmount
                    End With

                    .ToTable(obColes)

                Next

                ' Everything from here goes to the summary band: a rule, three totals rows,
                ' another rule and the footers.
                .ToSummaryBand(.GetLine(0))

                'Summary Section
                'Total Items Taxable CGST SGST GST TotalAmount
                Dim sLine01 = .GetNew
                ' Summary rows are 95 characters wide. This one is 10×5 + 35 + 10, with the total
                ' amount label and value in the last two columns.
                With sLine01
                    .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(10, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(5).SetColumnAttribs(35, True)
                    .Cols(6).SetColumnAttribs(10, True)

                    .Cols(0).Text = "TotalItem"
                    .Cols(1).Text = "Taxable"
                    ' Within the state only, the tax heading splits into CGST, SGST and their GST
                    ' total. For other states a single IGST heading is printed with the next two
                    ' cells blank.
                    If Not OtherState Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                        .Cols(4).Text = "GST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = "Amount"
                    .Cols(6).Text = .FormatDec(netAmt, 2)
                End With
                ' sLine01 is sent twice: first with the headings, then, after its cells are
                ' rewritten, with the values and the Add line.
                .ToSummaryBand(sLine01)

                With sLine01
                    .Cols(0).Text = .FormatDec(carrater, 0)
                    ' The Taxable figure printed is the master's dr_amt (Ctotbill), not the gross
                    ' amount from the transaction row.
                    .Cols(1).Text = .FormatDec(Ctotbill, 2)
                    If Not OtherState Then
                        ' Intrastate tax is halved between CGST and SGST. For example, totTaxAmt
                        ' 36 prints CGST 18.00, SGST 18.00 and GST 36.00.
                        .Cols(2).Text = .FormatDec(totTaxAmt / 2, 2)
                        .Cols(3).Text = .FormatDec(totTaxAmt / 2, 2)
                        .Cols(4).Text = .FormatDec(totTaxAmt, 2)
                    Else
                        .Cols(2).Text = .FormatDec(totTaxAmt, 2)
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = AddDescription
                    .Cols(6).Text = .FormatDec(addAmt, 2)
                End With
                .ToSummaryBand(sLine01)

                Dim sLine02 = .GetNew
                With sLine02

                    .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                    ' This row is also 95 characters wide (20 + 10×4 + 25 + 10) and pairs total
                    ' discount with the Less amount.
                    .Cols(0).SetColumnAttribs(20, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(5).SetColumnAttribs(25, True)
                    .Cols(6).SetColumnAttribs(10, True)

                    .Cols(0).Text = "Discount"
                    ' Discount prints negated. For example, totDisc 20 shows as -20.00.
                    .Cols(1).Text = .FormatDec(totDisc * -1, 2)
                    .Cols(2).Text = " "
                    .Cols(3).Text = ""
                    .Cols(4).Text = ""
                    .Cols(5).Text = LessDescription
                    .Cols(6).Text = .FormatDec(lessAmt, 2)
                End With
                .ToSummaryBand(sLine02)

                Dim sLine03 = .GetNew
                With sLine03
                    .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                    ' The round-off row leaves its first three cells empty so "Rounded" and its
                    ' amount line up under the Add and Less lines (40 + 10 + 10 + 25 + 10).
                    .Cols(0).SetColumnAttribs(40, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(25, True)
                    .Cols(4).SetColumnAttribs(10, True)

                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                    .Cols(3).Text = "Rounded"
                    .Cols(4).Text = .FormatDec(roundOffAmt, 2)
                End With
                .ToSummaryBand(sLine03)
                'Memo footer
                .ToSummaryBand(.GetLine(0))

                'LAST
                Dim sFooterLine01 = .GetNew
                With sFooterLine01
                    .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)

                    ' The NET row prints the gross amount twice: spelled out by NumSpell in the
                    ' 58-wide column and as a figure under "NET".
                    .Cols(0).SetColumnAttribs(58, False)
                    .Cols(1).SetColumnAttribs(27, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(0).Text = .NumSpell(CDec(Val(baseAmt)))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(baseAmt, 2)
                End With
                .ToSummaryBand(sFooterLine01)

                With sFooterLine01
                    ' The note beside the amount in words depends on the ledger balance and the
                    ' journal remarks. When the balance is 0 and the remarks are empty, Cols(0) is
                    ' cleared.
                    If oOPTION1.PrintBalanceOnBill = True Then
                        Dim LedgerBalance As Decimal = 0
                        LedgerBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                        If IsDBNull(LedgerBalance) Then
                        Else
                            If LedgerBalance <> 0 Then
                                LedgerBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                            Else
                                LedgerBalance = 0
                            End If
                        End If
                        ' Example: a balance of 1250.50 with remarks "Paid cash" prints "Last
                        ' ledger Balance is 1250.50 :: Paid cash". A balance alone drops the "::"
                        ' part, and remarks alone print on their own.
                        If LedgerBalance = 0 And Len(shipAddress2) > 0 Then
                            .Cols(0).Text = shipAddress2
                        ElseIf Len(shipAddress2) = 0 And LedgerBalance <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " + LedgerBalance.ToString
                        ElseIf LedgerBalance <> 0 And Len(shipAddress2) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " + LedgerBalance.ToString + " :: " + shipAddress2
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        ' With balance printing switched off, the line shows only the journal
                        ' remarks, or nothing.
                        If Len(shipAddress2) > 0 Then
                            .Cols(0).Text = shipAddress2
                        Else
                            .Cols(0).Text = ""
                        End If
                    End If

                    ' The NET label and amount cells are blanked so this second emit of
                    ' sFooterLine01 carries only the note text.
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""

                End With
                .ToSummaryBand(sFooterLine01)

                Dim jeffFooter As Reports.tDosTbl
                jeffFooter = .GetNew
                With jeffFooter
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(60, True)
                    .Cols(1).SetColumnAttribs(35, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & shipAddress2
                    ' Each branch below assigns the final left-hand text. A set billRemarks is
                    ' appended to the fixed prefix. Without it, a positive last receipt prints its
                    ' amount, its date as dd-MM-yyyy and its remarks. Otherwise only the prefix
                    ' prints.
                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks
                    Else
                        If lastRcvdAmount > 0 Then
                            .Cols(0).Text = "Hisab EBA" & ": Last payment received Rs " & lastRcvdAmount.ToString & "  Date : " & lastRcvdDate.ToString("dd-MM-yyyy") & " " & lastRcvdRemarks
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If


                    ' The right-hand column carries the "For" line with the company name, for
                    ' signing.
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(jeffFooter)

                Dim jeffFooter1 As Reports.tDosTbl
                jeffFooter1 = .GetNew
                With jeffFooter1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(55, True)
                    .Cols(1).SetColumnAttribs(40, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                ' jeffFooter1 has both cells empty and is emitted twice, adding two blank rows at
                ' the end of the summary.
                .ToSummaryBand(jeffFooter1)

                .ToSummaryBand(jeffFooter1)

                ' TableStop runs last, after every body, repeat and summary row has been added.
                .TableStop()
            End With

        Catch ex As Exception
            ' Any failure in the queries, conversions or layout is reported through ShowError, and
            ' the method then returns without rethrowing.
            ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
