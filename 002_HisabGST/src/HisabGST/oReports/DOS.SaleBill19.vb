' Builds a fixed-width, dot-matrix style tax invoice for one sale journal entry and streams it
' into a DosTable report. SaleBill19 takes voucher fields from BsMaster, charges and address text
' from BsTran, and party fields and item rows from BsItemLedger. It also queries item totals,
' discounts, the last receipt and the ledger balance by journalID or by the voucher's credit
' account. Header rows are written once and registered to repeat on each page. One shared item row
' object is refilled and appended per item, then summary band rows follow, and TableStop closes
' the report. Any exception goes to a shared error display, and TableStop is then skipped.
Namespace HisabGST.oReports
    Partial Public Class DOS
        ''' <summary>
        ''' Expects a current row in all three binding sources. BsMaster.Current("CrAccID") and the
        ''' BsItemLedger.Current fields are read outside the Count checks, and
        ''' BsItemLedger.DataSource must expose a Rows collection of DataRow.
        ''' </summary>
        Public Sub SaleBill19(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
            Try
                Dim oRepo As eRepoStatus = eRepoStatus.NA
                Dim head As Boolean
                Dim paidC As Decimal
                Dim VchNo As String
                Dim vchdate As String
                Dim duedate As String
                Dim oPgProps As HisabSys.Reports.tPgSettings
                ' Page setup for the preview and print: bill paper size, margins, and page-number
                ' settings.
                oPgProps = New HisabSys.Reports.tPgSettings
                With oPgProps
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)
                    With .AutoPgNo
                        ' Automatic page numbering is off, so the prefix and alignment set below
                        ' have no visible effect while this stays False.
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = HisabSys.eAutoPgnoAlign.BottomRight
                    End With
                End With

                'Create a report
                Dim TBL As New HisabSys.Reports.DosTable(journalID.ToString, oPgProps, HisabSys.eDotPitch.CPI12)
                ' Every builder call inside this block (GetClone, ToTable, ToRepeat,
                ' ToSummaryBand, Tools) targets this one table, which is named after the journal
                ' ID and printed at 12 characters per inch.
                With TBL
                    .ShowMarginBoundsInPreview = True
                    ' Base row for every header and item row. Cloning it gives each row the same
                    ' defaults before its own columns and text are set.
                    Dim rowTemplate As HisabSys.Reports.tDosTbl = .GetNew
                    With rowTemplate
                        .Text = "Row Template"
                    End With
                    ' Centred bold title row. It is cloned with its caption already in place and
                    ' has no columns of its own.
                    Dim t1head As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate, " TAX INVOICE ")
                    With t1head
                        .Align = HisabSys.eHoriAlign.CENTER
                        .EscCode = HisabSys.eEscPrint.Bold
                        .SkipFullCompress = True
                    End With

                    '===============================================================================
                    'Get Common Data

                    head = False
                    ' Defaults that stay in place when BsMaster has no rows, so the header then
                    ' prints empty memo number and dates.
                    paidC = 0
                    VchNo = ""
                    vchdate = ""
                    duedate = ""
                    Dim duedays As Integer = 0
                    ' The due-day count comes from column N1 of the credit account's accDetails
                    ' row. A missing or non-numeric value becomes "" through Convert.ToString, and
                    ' Val of that is 0, so the due date then equals the voucher date. With N1 =
                    ' 15, a voucher on day 10 falls due on day 25.
                    duedays = CInt(Val(Convert.ToString(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " + BsMaster.Current("CrAccID").ToString))))
                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            ' dr_amt of the voucher is printed later under the "Taxable" caption
                            ' of the summary.
                            paidC = CDec(BsMaster.Current("dr_amt"))
                            VchNo = CStr(BsMaster.Current("voucher_id"))
                            ' Both dates go through Tools.DateAny, so their text format is decided
                            ' there. The due date is the journal date shifted by duedays whole
                            ' days.
                            vchdate = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                            duedate = .Tools.DateAny(DateAdd(DateInterval.Day, duedays, CDate(BsMaster.Current("journal_dt"))))
                        End If
                    End If

                    Dim totalItems As Integer = 0
                    Dim custDL As String = ""
                    Dim custAddr1 As String = ""
                    Dim custAddr2 As String = ""
                    Dim GrossAmt As Decimal = 0
                    Dim ItemAmt As Decimal = 0
                    Dim AddAmt As Decimal = 0
                    Dim LessAmt As Decimal = 0
                    Dim Roundamt As Decimal = 0
                    Dim tMRP As Decimal = 0
                    Dim tTrade As Decimal = 0
                    Dim tED As Decimal = 0
                    Dim tFree As Decimal = 0
                    Dim tDisc As Decimal = 0
                    Dim tDisc1 As Decimal = 0
                    Dim tDisc2 As Decimal = 0
                    Dim tTax As Decimal = 0
                    ' These locals are reset again right after their declarations, so every
                    ' accumulator starts at zero whatever happens below.
                    custDL = ""
                    custAddr1 = ""
                    custAddr2 = ""
                    GrossAmt = 0
                    ItemAmt = 0
                    AddAmt = 0
                    LessAmt = 0
                    Roundamt = 0
                    tMRP = 0
                    tTrade = 0
                    tED = 0
                    tFree = 0
                    tDisc = 0
                    tTax = 0
                    ' OtherState switches the tax layout of the summary. True prints a single IGST
                    ' figure, and False splits the tax into CGST and SGST halves.
                    head = CBool(BsItemLedger.Current("OtherState"))
                    custDL = BsItemLedger.Current("RegNo").ToString()


                    ' A single aggregate query over the voucher's itemtran rows. mrpall*totqty
                    ' gives the MRP value of all units, mrpall*freeqty gives the value of free
                    ' goods, and NetAmt and TaxAmt are summed as stored.
                    Dim sql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP," +
                        "SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED," +
                        "SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " + journalID.ToString
                    Using dr As System.Data.SqlClient.SqlDataReader = HisabSys.DataMaster.oSQL.Run.Reader(sql, HisabSys.eConnString.BussinessOrData)
                        ' An aggregate without GROUP BY returns exactly one row, so the loop body
                        ' runs once. If the voucher has no item rows, the SUM columns come back
                        ' NULL, CDec raises on DBNull, and control passes to the Catch.
                        If dr.HasRows Then
                            While dr.Read
                                totalItems = CInt(dr("totCount"))
                                tMRP = CDec(dr("totMRP"))
                                ItemAmt = CDec(dr("totAmount"))
                                tTrade = CDec(dr("totTrade"))
                                tED = CDec(dr("totED"))
                                tFree = CDec(dr("totFree"))
                                tTax = CDec(dr("totTax"))
                            End While
                        End If
                    End Using

                    ' Item discount per row is idiscPercent percent of the rate net of EDamt,
                    ' times quantity. At 10 percent, billRate 100, EDamt 0 and qty 3, that is
                    ' 10*100*3*0.01 = 30.
                    tDisc1 = CDec(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString))
                    ' Trade discount uses the same base with TradeDiscPercent, so both discounts
                    ' are taken on (billRate - EDamt) and not on each other.
                    tDisc2 = CDec(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString))
                    ' Combined discount, printed later as a negative figure in the second summary
                    ' row.
                    tDisc = CDec(tDisc1 + tDisc2)
                    Dim add As String = "Add"
                    Dim less As String = "Less"
                    Dim adj As String = ""
                    Dim custRoute As String = ""
                    Dim Narration As String = ""
                    Dim AdjAmt As Decimal = 0
                    ' LastPaymentDate defaults to the current time, but it is printed only when a
                    ' payment amount above zero was found.
                    Dim LastPaymentDate As Date = Now
                    Dim LastPaymentAmt As Decimal = 0
                    Dim LastPaymentNar As String = ""
                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then
                            ' Invoice-level figures come from the current BsTran row. GrossAmt is
                            ' the NETT amount printed and spelled out at the foot, independent of
                            ' the item totals queried above.
                            GrossAmt = CDec(BsTran.Current("GrossAmt"))
                            AddAmt = CDec(BsTran.Current("AddAmt"))
                            LessAmt = CDec(BsTran.Current("LessAmt"))
                            Roundamt = CDec(BsTran.Current("RoundOffAmt"))
                            custAddr1 = CStr(BsTran.Current("T1"))
                            custAddr2 = CStr(BsTran.Current("T11"))
                            add = "Add " + BsTran.Current("AddDescription").ToString.Trim
                            less = "Less " + BsTran.Current("LessDescription").ToString.Trim
                            ' Only the adjustment caption can come out empty after trimming, and
                            ' an empty caption is shown as "Adjustment".
                            adj = BsTran.Current("AdjDescription").ToString.Trim
                            add = CStr(IIf(add.Length > 0, add, "Add"))
                            less = CStr(IIf(less.Length > 0, less, "Less"))
                            adj = CStr(IIf(adj.Length > 0, adj, "Adjustment"))
                            AdjAmt = CDec(BsTran.Current("AdjAmt"))
                            ' Route and narration are read only inside this BsTran branch, so they
                            ' stay empty when BsTran has no rows.
                            custRoute = CStr(BsItemLedger.Current("RouteName"))
                            Narration = CStr(BsMaster.Current("journal_remarks"))
                            'get last paid date
                            Using dt As DataTable = HisabSys.DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" + BsMaster.Current("CrAccID").ToString + " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                                ' The query above takes the newest Receive or Journal entry for
                                ' the same credit account, ordered by journal_dt descending. With
                                ' no such entry, LastPaymentAmt stays 0 and the remarks row falls
                                ' back to its plain label.
                                If dt.Rows.Count > 0 Then
                                    LastPaymentDate = CDate(dt.Rows(0)("journal_dt").ToString)
                                    ' Val turns a non-numeric or empty amount into 0, which also
                                    ' suppresses the last-payment text.
                                    LastPaymentAmt = CDec(Val(dt.Rows(0)("dr_amt").ToString))
                                    LastPaymentNar = dt.Rows(0)("journal_remarks").ToString
                                End If
                            End Using

                        End If
                    End If

                    'End Get Common Data
                    '===============================================================================
                    Dim txtGSTN As String = ""
                    ' The party's GSTN text; its trimmed length decides the label printed in
                    ' TITLE5.
                    txtGSTN = BsItemLedger.Current("CrAcGSTN").ToString


                    ' Second header row: company name in a 35-wide column and memo number with
                    ' voucher and due dates in a 60-wide column. The first arguments of
                    ' SetColumnAttribs add up to 95 here, as in every other row of this bill.
                    Dim t2title As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate, "TITLE2")
                    Dim t2Col1 As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate)
                    Dim t2Col2 As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate)
                    With t2title
                        .Cols.Add(t2Col1)
                        .Cols.Add(t2Col2)
                        .Cols(0).SetColumnAttribs(35, False, 1)
                        .Cols(1).SetColumnAttribs(60, False, 1)
                        .Cols(0).EscCode = 3
                        .Cols(1).EscCode = 3
                        .Cols(0).Align = 0
                        .Cols(1).Align = 2

                        ' Company details come from the shared business options, not from the
                        ' voucher.
                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Name
                        .Cols(1).Text = "Memo No: " + VchNo + " Date:" + vchdate + " [Due:" + duedate + "]"
                    End With

                    Dim t3title As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate, "TITLE3")
                    Dim t3Col1 As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate)
                    Dim t3Col2 As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate)
                    With t3title
                        .Cols.Add(t3Col1)
                        .Cols.Add(t3Col2)
                        .Cols(0).SetColumnAttribs(45, False, 1)
                        .Cols(1).SetColumnAttribs(50, False, 1)
                        .Cols(0).EscCode = 0
                        .Cols(1).EscCode = 0
                        .Cols(1).Align = 0

                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address1
                        .Cols(1).Text = "Customer: " + custAddr1 + " [" + custRoute + "]"
                    End With

                    ' TITLE4 and TITLE5 are cloned from TITLE3 to inherit its two columns, widths
                    ' and codes. Only the text is replaced, so TITLE3 must be fully configured
                    ' before these clones.
                    Dim t4title As HisabSys.Reports.tDosTbl = .GetClone(t3title, "TITLE4")
                    With t4title
                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address2
                        .Cols(1).Text = "Address : " + custAddr2
                    End With

                    Dim t5title As HisabSys.Reports.tDosTbl = .GetClone(t3title, "TITLE5")
                    With t5title
                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.tin + "  DL: " + HisabSys.BusinessData.Options.Company.dl_no
                        ' A trimmed length of 15 is labelled GSTN and a length of 10 is labelled
                        ' PAN. Any other length, including empty, prints "GSTN: N/A" and drops the
                        ' stored value. The customer DL number is appended in every case.
                        If Len(txtGSTN.ToString.Trim) = 15 Then
                            .Cols(1).Text = "GSTN: " + txtGSTN + "  DL: " + custDL
                        ElseIf Len(txtGSTN.ToString.Trim) = 10 Then
                            .Cols(1).Text = "PAN : " + txtGSTN + "  DL: " + custDL
                        Else
                            .Cols(1).Text = "GSTN: N/A  DL: " + custDL
                        End If
                    End With

                    ' Header rows are emitted once, in print order, before the item caption block.
                    .ToTable(t1head)
                    .ToTable(t2title)
                    .ToTable(t3title)
                    .ToTable(t4title)
                    .ToTable(t5title)

                    'Item Header Row1
                    Dim htCol01 As String = "Qty"
                    Dim htCol02 As String = "Fr."
                    Dim htCol03 As String = "Description & Pack"
                    Dim htCol04 As String = "MFG"
                    Dim htCol05 As String = "Exp"
                    Dim htCol06 As String = "Batch"
                    Dim htCol07 As String = "HSN"
                    Dim htCol08 As String = "MRP"
                    Dim htCol09 As String = ""
                    Dim htCol10 As String = ""
                    Dim htCol11 As String = "GST"
                    Dim htCol12 As String = "Nett"
                    Dim htCol13 As String = "Amount"
                    ' Separator line placed above and below the column captions.
                    Dim tl2 As HisabSys.Reports.tDosTbl = .GetLine
                    '===============================================================================
                    'Get the item rows
                    Dim itemTbl As HisabSys.Reports.tDosTbl = .GetClone(rowTemplate)
                    'create default columns
                    With itemTbl
                        ' Thirteen columns in the same order as htCol01 to htCol13. The per-item
                        ' loop fills them by index, so adding or moving a column means changing
                        ' both the captions and the loop.
                        .Cols.Add(.GetNew()) '.Qty
                        .Cols.Add(.GetNew()) '.Fr.
                        .Cols.Add(.GetNew()) '.Description & Pack
                        .Cols.Add(.GetNew()) '.MFG
                        .Cols.Add(.GetNew()) '.Exp
                        .Cols.Add(.GetNew()) '.Batch
                        .Cols.Add(.GetNew()) '.HSN
                        .Cols.Add(.GetNew()) '.MRP
                        .Cols.Add(.GetNew()) '.blank
                        .Cols.Add(.GetNew()) '.blank
                        .Cols.Add(.GetNew()) '.GST%
                        .Cols.Add(.GetNew()) '.Nett
                        .Cols.Add(.GetNew()) '.Amount

                        ' Widths total 95, the same as the header rows:
                        ' 6+5+19+4+6+9+5+8+8+6+4+7+8. The truncations in the item loop (18
                        ' characters of name, 3 of MFG, 8 of batch, 4 of HSN) are sized to these
                        ' widths.
                        .Cols(0).SetColumnAttribs(6, True, 1)   'Qty
                        .Cols(1).SetColumnAttribs(5, True, 1)   'Fr.
                        .Cols(2).SetColumnAttribs(19, False, 1)  'Description & Pack
                        .Cols(3).SetColumnAttribs(4, False, 1)  'MFG
                        .Cols(4).SetColumnAttribs(6, True, 1)   'Exp
                        .Cols(5).SetColumnAttribs(9, False, 1)   'batch
                        .Cols(6).SetColumnAttribs(5, True, 1)   'HSN Code
                        .Cols(7).SetColumnAttribs(8, True, 1)    'MRP
                        .Cols(8).SetColumnAttribs(8, True, 1)
                        .Cols(9).SetColumnAttribs(6, True, 1)
                        .Cols(10).SetColumnAttribs(4, True, 1)   'GST%
                        .Cols(11).SetColumnAttribs(7, True, 1)   'Nett
                        .Cols(12).SetColumnAttribs(8, True, 1)   'Amt


                        ' The first text placed in itemTbl is the caption set, so the first
                        ' ToTable of itemTbl prints the column headings.
                        .Cols(0).Text = htCol01
                        .Cols(1).Text = htCol02
                        .Cols(2).Text = htCol03
                        .Cols(3).Text = htCol04
                        .Cols(4).Text = htCol05
                        .Cols(5).Text = htCol06
                        .Cols(6).Text = htCol07
                        .Cols(7).Text = htCol08
                        .Cols(8).Text = htCol09
                        .Cols(9).Text = htCol10
                        .Cols(10).Text = htCol11
                        .Cols(11).Text = htCol12
                        .Cols(12).Text = htCol13

                    End With

                    'add Header lines and items
                    .ToTable(tl2)
                    ' The same itemTbl object is appended again for each item with new text, so
                    ' the caption must be added here, before the loop overwrites it.
                    .ToTable(itemTbl)
                    .ToTable(tl2)
                    'make the tempate repeat every page.
                    .ToRepeat(t1head)
                    ' Only the rows registered here repeat on later pages. t5title, the tax and DL
                    ' line, is added to the table but not to this list.
                    .ToRepeat(t2title)
                    .ToRepeat(t3title)
                    .ToRepeat(t4title)
                    .ToRepeat(tl2)
                    .ToRepeat(itemTbl)
                    .ToRepeat(tl2)

                    Dim sn As Integer = 0
                    'first add all tran records
                    For Each dr As DataRow In BsItemLedger.DataSource.Rows
                        ' A row with remarks prints its description and MRP with EscCode 3, and
                        ' other rows use NORMAL. Both branches set the code because itemTbl is
                        ' shared, and a style left from one item would otherwise carry into the
                        ' next.
                        If Len(dr("remarks").ToString.Trim) > 0 Then
                            itemTbl.Cols(2).EscCode = 3
                            itemTbl.Cols(7).EscCode = 3
                        Else
                            itemTbl.Cols(2).EscCode = HisabSys.eEscPrint.NORMAL
                            itemTbl.Cols(7).EscCode = HisabSys.eEscPrint.NORMAL

                        End If
                        ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                        ' "ABC" and a gap stays before the next column.
                        If Len(dr("MFG").ToString) > 3 Then
                            htCol04 = dr("MFG").ToString.Substring(0, 3)
                        Else
                            htCol04 = dr("MFG").ToString
                        End If
                        ' Only the last 8 characters of the batch are kept for the 9-wide column,
                        ' so "BATCH12345" prints as "TCH12345".
                        htCol06 = Microsoft.VisualBasic.Strings.Right(dr("mybatch").ToString, 8)
                        ' A blank expiry leaves the column empty. Otherwise it prints as two-digit
                        ' month and year, which fits the 6-wide column.
                        If dr("expdt").ToString <> "" Then
                            htCol05 = CDate(dr("expdt")).ToString("MM/yy")
                        Else
                            htCol05 = ""
                        End If

                        ' Names longer than 18 characters are cut to 18, leaving one blank in the
                        ' 19-wide description column.
                        If Len(dr("nm").ToString) > 18 Then
                            htCol03 = dr("nm").ToString.Substring(0, 18)
                        Else
                            htCol03 = dr("nm").ToString
                        End If

                        ' Quantities print with one decimal. Free quantity prints only when above
                        ' zero, so rows without free goods leave that column blank.
                        htCol01 = .Tools.FormatDec(CDec(dr("qty")), 1)
                        If dr("freeqty") > 0 Then
                            htCol02 = .Tools.FormatDec(CDec(dr("freeqty")), 1)
                        Else
                            htCol02 = ""
                        End If

                        ' The trimmed length decides the cut, but the untrimmed text is cut, so an
                        ' HSN of "12345678" prints as "1234".
                        If Len(dr("hsn").ToString.Trim) > 4 Then
                            htCol07 = dr("hsn").ToString.Substring(0, 4)
                        Else
                            htCol07 = dr("hsn").ToString
                        End If
                        htCol08 = .Tools.FormatDec(CDec(dr("mrpall")), 2)   'MRP
                        htCol09 = ""
                        htCol10 = ""
                        ' Tax percent prints with no decimals for the narrow 4-wide GST column.
                        htCol11 = .Tools.FormatDec(CDec(dr("taxpercent")), 0)  '% of Tax
                        ' Net rate per unit spreads the row amount over paid and free units.
                        ' NetAmt 300 with qty 10 and freeqty 2 gives 300/12 = 25.00. A zero or
                        ' negative amount, or zero total units, prints "0" and avoids dividing by
                        ' zero.
                        If (dr("NetAmt") > 0) And ((dr("qty") + dr("freeqty")) > 0) Then
                            htCol12 = .Tools.FormatDec(CDec(dr("NetAmt") / (dr("qty") + dr("freeqty"))), 2)
                        Else
                            htCol12 = "0"
                        End If
                        htCol13 = .Tools.FormatDec(CDec(dr("NetAmt")), 2)   'NET amt

                        With itemTbl
                            .Cols(0).Text = htCol01
                            .Cols(1).Text = htCol02
                            .Cols(2).Text = htCol03
                            .Cols(3).Text = htCol04
                            .Cols(4).Text = htCol05
                            .Cols(5).Text = htCol06
                            .Cols(6).Text = htCol07
                            .Cols(7).Text = htCol08
                            .Cols(8).Text = htCol09
                            .Cols(9).Text = htCol10
                            .Cols(10).Text = htCol11
                            .Cols(11).Text = htCol12
                            .Cols(12).Text = htCol13
                        End With
                        ' Appends a snapshot of the row just filled, and the next iteration
                        ' overwrites the same object's text.
                        .ToTable(itemTbl)
                    Next


                    '==============================================================================
                    'Summary Data
                    .ToSummaryBand(.GetLine)
                    ' Seven columns totalling 95: five 10-wide figures, a 35-wide charge caption
                    ' and a 10-wide amount. Column 6 of the caption row already carries the item
                    ' net total.
                    Dim sumTemplateName As HisabSys.Reports.tDosTbl = .GetNew()
                    '1st Row
                    With sumTemplateName
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols(0).SetColumnAttribs(10, True, 1)   '10
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)     '10
                        .Cols(3).SetColumnAttribs(10, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)
                        .Cols(5).SetColumnAttribs(35, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)     '10
                        .Cols(0).Text = "TotalItem"
                        .Cols(1).Text = "Taxable"
                        ' Intra-state bills caption three tax columns (CGST, SGST, total GST),
                        ' while other-state bills caption one IGST column and blank the rest.
                        If Not head Then
                            .Cols(2).Text = "CGST"
                            .Cols(3).Text = "SGST"
                            .Cols(4).Text = "GST"
                        Else
                            .Cols(2).Text = "IGST"
                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        End If
                        .Cols(5).Text = "Amount"
                        .Cols(6).Text = .FormatDec(ItemAmt, 2)
                    End With
                    .ToSummaryBand(sumTemplateName)

                    'Row Amount 
                    With sumTemplateName
                        ' The same row object is refilled with values, so the printed value row
                        ' sits under the captions just emitted. For intra-state tax of 18.50, CGST
                        ' and SGST each print 9.25 and GST prints 18.50.
                        .Cols(0).Text = .FormatDec(totalItems, 0)
                        .Cols(1).Text = .FormatDec(paidC, 2)
                        If Not head Then
                            .Cols(2).Text = .FormatDec(tTax / 2, 2)
                            .Cols(3).Text = .FormatDec(tTax / 2, 2)
                            .Cols(4).Text = .FormatDec(tTax, 2)
                        Else
                            .Cols(2).Text = .FormatDec(tTax, 2)
                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        End If
                        ' The right-hand pair shows the "Add ..." caption from BsTran and its
                        ' amount.
                        .Cols(5).Text = add
                        .Cols(6).Text = .FormatDec(AddAmt, 2)
                    End With
                    .ToSummaryBand(sumTemplateName)

                    '2nd Row                
                    Dim sumTemplate2 As HisabSys.Reports.tDosTbl = .GetNew()
                    ' Second row widths 20+10+10+10+10+25+10 = 95. The discount prints negated, so
                    ' a combined discount of 30 shows as -30.00. "Tot MRP" is only a caption here,
                    ' and its figure is printed in the third row.
                    With sumTemplate2
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols(0).SetColumnAttribs(20, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)     '10
                        .Cols(3).SetColumnAttribs(10, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)
                        .Cols(5).SetColumnAttribs(25, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)     '10
                        .Cols(0).Text = "Discount"
                        .Cols(1).Text = .FormatDec(tDisc * -1, 2)
                        .Cols(2).Text = "Free"
                        .Cols(3).Text = .FormatDec(tFree, 2)
                        .Cols(4).Text = "Tot MRP"
                        .Cols(5).Text = less
                        .Cols(6).Text = .FormatDec(LessAmt, 2)
                    End With
                    .ToSummaryBand(sumTemplate2)
                    '3rd row
                    Dim sumTemplateRow3 As HisabSys.Reports.tDosTbl = .GetNew()
                    ' Third row widths 40+10+10+25+10 = 95. It carries the adjustment caption and
                    ' amount, the total MRP from the item query, and the round-off amount.
                    With sumTemplateRow3
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols(0).SetColumnAttribs(40, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)     '10
                        .Cols(3).SetColumnAttribs(25, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = adj
                        .Cols(1).Text = .FormatDec(AdjAmt, 2)
                        .Cols(2).Text = .FormatDec(tMRP, 2)
                        .Cols(3).Text = "Rounded"
                        .Cols(4).Text = .FormatDec(Roundamt, 2)
                    End With
                    .ToSummaryBand(sumTemplateRow3)

                    ' A rule separates the charge rows from the net amount block.
                    .ToSummaryBand(.GetLine)
                    Dim sumTemplate1 As HisabSys.Reports.tDosTbl = .GetNew()
                    '1, info beside the total net amt 
                    With sumTemplate1
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())

                        .Cols(0).SetColumnAttribs(58, False, 1)     'Your info
                        .Cols(1).SetColumnAttribs(27, True, 1)      'NETT  caption
                        .Cols(2).SetColumnAttribs(10, True, 1)      'NETT amt

                        ' Column widths 58+27+10 = 95. The left column spells GrossAmt in words
                        ' through NumSpell, and the right prints the same figure beside "NETT", so
                        ' the words and the number always match.
                        .Cols(0).Text = .NumSpell(CDec(Val(GrossAmt)))
                        .Cols(1).Text = "NETT"
                        .Cols(2).Text = .FormatDec(GrossAmt, 2)
                    End With
                    .ToSummaryBand(sumTemplate1)

                    '2, show remarks  
                    Dim tBalance As Decimal
                    ' sumTemplate1 is reused for a second row. Its NETT caption and amount are
                    ' blanked further down so only the left text prints.
                    With sumTemplate1
                        ' With PrintBalanceOnBill on, the customer's NetBalance is fetched by
                        ' credit account. Balance and narration then combine: balance 0 with
                        ' narration prints the narration, a non-zero balance alone prints "Last
                        ' ledger Balance is X", both print "Last ledger Balance is X ::
                        ' narration", and neither prints blank.
                        If oOPTION1.PrintBalanceOnBill Then
                            tBalance = 0
                            tBalance = CDec(HisabSys.DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, HisabSys.eConnString.BussinessOrData))

                            If IsDBNull(tBalance) Then
                            Else
                                If tBalance <> 0 Then
                                    tBalance = CDec(HisabSys.DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, HisabSys.eConnString.BussinessOrData))
                                Else
                                    tBalance = 0
                                End If
                            End If
                            If (tBalance = 0) And Len(Narration) > 0 Then
                                .Cols(0).Text = Narration
                            ElseIf Len(Narration) = 0 And tBalance <> 0 Then
                                ' The balance prints through Decimal.ToString with no fixed number
                                ' of decimals, so it follows the stored scale, e.g. 1500.50.
                                .Cols(0).Text = "Last ledger Balance is " + tBalance.ToString
                            ElseIf tBalance <> 0 And Len(Narration) > 0 Then
                                .Cols(0).Text = "Last ledger Balance is " + tBalance.ToString + " :: " + Narration
                            Else
                                .Cols(0).Text = ""
                            End If
                        Else
                            ' With the balance option off, only the voucher narration can appear
                            ' here.
                            If Len(Narration) > 0 Then
                                .Cols(0).Text = Narration
                            Else
                                .Cols(0).Text = ""
                            End If
                        End If


                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                    End With
                    .ToSummaryBand(sumTemplate1)


                    '3, print the remark msg
                    Dim sumTemplate3 As HisabSys.Reports.tDosTbl = .GetNew()
                    ' Remarks row split 60/35, left-aligned text on the left and the signing
                    ' caption on the right.
                    With sumTemplate3
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())

                        .Cols(0).SetColumnAttribs(60, True, 1)
                        .Cols(1).SetColumnAttribs(35, True, 1)

                        .Cols(0).Align = HisabSys.eHoriAlign.LEFT

                        .Cols(0).Text = "Remarks: " + Narration
                        ' A non-empty billRemarks option takes precedence and is appended directly
                        ' after the fixed label. Otherwise the last receipt is shown when its
                        ' amount is above zero, and the bare label is shown when it is not.
                        If Len(oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Soldalix EBA" + oOPTION1.billRemarks
                        Else
                            If LastPaymentAmt > 0 Then
                                ' The last receipt prints its amount through Decimal.ToString, its
                                ' date as dd-MM-yyyy, and its remarks text.
                                .Cols(0).Text = "Soldalix EBA: Last payment received Rs " + LastPaymentAmt.ToString + "  Date : " + LastPaymentDate.ToString("dd-MM-yyyy") + " " + LastPaymentNar
                            Else
                                .Cols(0).Text = "Soldalix EBA"
                            End If
                        End If

                        ' Signature caption naming the company from the business options.
                        .Cols(1).Text = "For " + HisabSys.BusinessData.Options.Company.Name
                    End With
                    .ToSummaryBand(sumTemplate3)
                    '4, blank line  
                    Dim sumTemplate4 As HisabSys.Reports.tDosTbl = .GetNew()
                    ' Blank row split 55/40; it is added twice below to leave two empty lines at
                    ' the foot.
                    With sumTemplate4
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())

                        .Cols(0).SetColumnAttribs(55, True, 1)      'Your info
                        .Cols(1).SetColumnAttribs(40, True, 1)

                        .Cols(0).Align = HisabSys.eHoriAlign.LEFT

                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                    End With
                    .ToSummaryBand(sumTemplate4)

                    ' This second blank line is the last band row before TableStop closes the
                    ' report.
                    .ToSummaryBand(sumTemplate4)

                    '===============================================================================
                    'End the report.
                    .TableStop()
                End With
                'Error handler                
            Catch ex As Exception
                ' Any failure from a query, a cast or the builder is shown through ShowError and
                ' not rethrown, so the caller gets no signal that the bill was not completed.
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub


    End Class

End Namespace
