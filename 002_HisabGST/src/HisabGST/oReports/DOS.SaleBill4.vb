' Builds a character-based tax invoice for one sale journal and hands it to a DosTable report.
' Memo, party and charge fields come from the current rows of the three BindingSources. Item
' totals and discount totals are summed from itemtran by SQL, and the last payment and ledger
' balance are looked up the same way. Rows are cloned from one blank template and added in print
' order: title rows, then the column header, then one reused row per item, then summary-band rows.
' TableStop closes the table. Any exception goes to the shared error display.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class DOS

    ''' <summary>
    ''' journalID selects the itemtran rows and names the report. The item lines are the rows of the
    ''' DataTable behind BsItemLedger. BsMaster and BsItemLedger must have a current row, because
    ''' several of their fields are read outside any Count check.
    ''' </summary>
    Public Sub SaleBill4(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
        Try
            Dim vStatus As eRepoStatus = eRepoStatus.NA
            '\\~~~ This reports supports Inventory Batch Items Only. If used for Combo, ConsolidatedItem will not be shown as "80 X 10"
            '\\~~~ Instead it'll show only "10" & Qty will become "80" with actual rate naturally
            Dim oPaper As New tPgSettings
            With oPaper
                ' Automatic page numbering is configured and then switched off, so the prefix and
                ' alignment only take effect if SwithOn is set to True.
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With
            ' dl and orpt refer to the same DosTable object. The journal ID text is passed as its
            ' first argument, and the pitch is 17 CPI.
            Dim orpt As New DosTable(journalID.ToString, oPaper, eDotPitch.CPI17, 0, 0)
            Dim dl As DosTable = orpt
            dl.ShowMarginBoundsInPreview = True
            'col attributes
            Dim c_t As tDosTbl = dl.GetNew
            With c_t
                .Text = "Row Template"
            End With
            ' GetClone is given LEFT and NORMAL here, but the With block then overrides these to
            ' CENTER and BOLD.
            Dim taxinvoice As tDosTbl = dl.GetClone(c_t, "    TAX INVOICE", eHoriAlign.LEFT, eEscPrint.NORMAL, eStrngCase.Normal, 0)
            With taxinvoice
                .Align = eHoriAlign.CENTER
                .EscCode = eEscPrint.BOLD
                .SkipFullCompress = True
            End With

            'Header data
            Dim isOtherState As Boolean = False
            Dim NetAmt As Decimal = 0
            Dim memoNo As String = ""
            Dim memoDate As String = ""
            Dim dueDate As String = ""
            Dim CreditDays As Integer = 0
            ' Credit days are taken from the N1 column of the party's accDetails row. Val turns an
            ' empty or non-numeric value into 0, and then the due date equals the memo date. For
            ' example, N1 = 30 puts the due date 30 days after journal_dt.
            CreditDays = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString))) 'Backend
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    ' These values are set only when BsMaster has a row. Otherwise the memo
                    ' strings stay empty and NetAmt stays 0.
                    NetAmt = CType(BsMaster.Current("dr_amt"), Decimal)
                    memoNo = CType(BsMaster.Current("voucher_id"), String)
                    memoDate = dl.Tools.DateAny(CType(BsMaster.Current("journal_dt"), Date))
                    dueDate = dl.Tools.DateAny(DateAdd(DateInterval.Day, CreditDays, CType(BsMaster.Current("journal_dt"), Date)))
                End If
            End If


            Dim cName As String = ""
            Dim nameDL As String = ""
            Dim taxtotal As Decimal = 0
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim roundoff As Decimal = 0
            Dim PtAddress As String = ""
            Dim PtAddress2 As String = ""
            Dim totalItem As Integer = 0
            Dim totalMrp As Decimal = 0
            Dim totalTradeValue As Decimal = 0
            Dim totalEdValue As Decimal = 0
            Dim totalFree As Decimal = 0
            Dim totalBillDisc1 As Decimal = 0
            Dim totalBillDisc2 As Decimal = 0
            Dim totalBilldisc As Decimal = 0
            Dim totalValueBeforeTax As Decimal = 0
            Dim totalAmount As Decimal = 0
            ' isOtherState later decides whether the summary prints one IGST figure or an even
            ' CGST/SGST split.
            isOtherState = BsItemLedger.Current("OtherState")
            nameDL = BsItemLedger.Current("RegNo").ToString

            ' This query returns one aggregate row for the journal: the item count, MRP value over
            ' total quantity, net amount, trade value, ED value, MRP value of free goods and tax.
            ' For example, an item with mrpall 50 and freeqty 2 adds 100 to totFree.
            Dim sSQL As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
            Using Reader As SqlDataReader = DataMaster.oSQL.Run.Reader(sSQL, eConnString.BussinessOrData)
                If Reader.HasRows Then
                    While Reader.Read
                        totalItem = Reader("totCount")
                        totalMrp = Reader("totMRP")
                        totalAmount = Reader("totAmount")
                        totalTradeValue = Reader("totTrade")
                        totalEdValue = Reader("totED")
                        totalFree = Reader("totFree")
                        taxtotal = Reader("totTax")
                    End While
                End If
            End Using
            ' Both discounts are worked out on billRate less EDamt. For example, idiscPercent 10
            ' with billRate 105, EDamt 5 and qty 3 gives 10 × 100 × 3 × 0.01 = 30. Their sum is
            ' later printed negated.
            totalBillDisc1 = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString) 'Backend
            totalBillDisc2 = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString) 'Backend
            totalBilldisc = totalBillDisc1 + totalBillDisc2

            Dim AddLabel As String = "Add"
            Dim LessLabel As String = "Less"
            Dim AdjustmentLabel As String = ""
            Dim PtSubRoute As String = ""
            Dim Remarks As String = ""
            Dim AdjustmentValue As Decimal = 0
            ' LastPaidDate defaults to now, but it is printed only when a prior entry with a
            ' positive amount is found.
            Dim LastPaidDate As Date = Now
            Dim LastPaidAmount As Decimal = 0
            Dim AdjustmentReason As String = ""
            Dim PhoneNo As String = ""
            Dim state As String = ""
            ' BsTran supplies the gross value, the add, less and round-off amounts, and the
            ' customer address lines T1 and T11. The party phone, state and route come from
            ' BsItemLedger at the same time.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    totalValueBeforeTax = CType(BsTran.Current("GrossAmt"), Decimal)
                    AddAmt = CType(BsTran.Current("AddAmt"), Decimal)
                    LessAmt = CType(BsTran.Current("LessAmt"), Decimal)
                    roundoff = CType(BsTran.Current("RoundOffAmt"), Decimal)
                    PtAddress = CType(BsTran.Current("T1"), String)
                    PtAddress2 = CType(BsTran.Current("T11"), String)
                    PhoneNo = BsItemLedger.Current("Phone").ToString
                    state = BsItemLedger.Current("CrAcStateCode").ToString
                    AddLabel = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    LessLabel = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    AdjustmentLabel = BsTran.Current("AdjDescription").ToString.Trim
                    AddLabel = IIf(AddLabel.Length > 0, AddLabel, "Add")
                    LessLabel = IIf(LessLabel.Length > 0, LessLabel, "Less")
                    ' AdjustmentLabel falls back to "Adjustment" when the adjustment description
                    ' is blank.
                    AdjustmentLabel = IIf(AdjustmentLabel.Length > 0, AdjustmentLabel, "Adjustment")
                    AdjustmentValue = BsTran.Current("AdjAmt")
                    PtSubRoute = BsItemLedger.Current("RouteName")
                    Remarks = BsMaster.Current("journal_remarks")

                    ' This picks the newest Receive or Journal entry on the same credit account.
                    ' If none exists, the defaults stay and the footer row leaves out the
                    ' last-payment text.
                    Using dtL As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If dtL.Rows.Count > 0 Then
                            LastPaidDate = CDate(dtL.Rows(0)("journal_dt").ToString)
                            LastPaidAmount = Val(dtL.Rows(0)("dr_amt").ToString)
                            AdjustmentReason = dtL.Rows(0)("journal_remarks").ToString
                        End If
                    End Using
                End If
            End If
            Dim regNo As String = ""
            regNo = BsItemLedger.Current("CrAcGSTN").ToString

            Dim title2 As tDosTbl = dl.GetClone(c_t, "TITLE2", eHoriAlign.LEFT, eEscPrint.NORMAL, eStrngCase.Normal, 0)
            Dim ptname1 As tDosTbl = dl.GetClone(c_t)
            Dim memoNo1 As tDosTbl = dl.GetClone(c_t)
            ' Each title row has a company column on the left and a party column on the right.
            ' Their first SetColumnAttribs arguments add up to 95, the same total used by every
            ' multi-column row in this report.
            With title2
                .Cols.Add(ptname1)
                .Cols.Add(memoNo1)
                .Cols(0).SetColumnAttribs(40, False, 1)
                .Cols(1).SetColumnAttribs(55, False, 1)
                .Cols(0).EscCode = eEscPrint.UNDERLINE
                .Cols(1).EscCode = eEscPrint.UNDERLINE
                .Cols(0).Align = eHoriAlign.LEFT
                .Cols(1).Align = eHoriAlign.RIGHT
                .Cols(0).Text = BusinessData.Options.Company.Name
                .Cols(1).Text = "Memo No: " & memoNo & " Date:" & memoDate & " [Due:" & dueDate & "]"

            End With

            Dim title3 As tDosTbl = dl.GetClone(c_t, "TITLE3", eHoriAlign.LEFT, eEscPrint.NORMAL, eStrngCase.Normal, 0)
            Dim coladdress1 As tDosTbl = dl.GetClone(c_t)
            Dim ptname As tDosTbl = dl.GetClone(c_t)
            With title3
                .Cols.Add(coladdress1)
                .Cols.Add(ptname)
                .Cols(0).SetColumnAttribs(45, False, 1)
                .Cols(1).SetColumnAttribs(50, False, 1)
                .Cols(0).EscCode = eEscPrint.NORMAL
                .Cols(1).EscCode = eEscPrint.NORMAL
                .Cols(1).Align = eHoriAlign.LEFT
                .Cols(0).Text = BusinessData.Options.Company.Address1
                .Cols(1).Text = "Customer: " & PtAddress & " [" & PtSubRoute & "]"
            End With

            ' title4, title5 and title6 are cloned from title3, so they keep its two columns and
            ' attributes, and only their texts change.
            Dim title4 As tDosTbl = dl.GetClone(title3, "TITLE4", eHoriAlign.LEFT, eEscPrint.NORMAL, eStrngCase.Normal, 0)
            With title4
                .Cols(0).Text = BusinessData.Options.Company.Address2
                .Cols(1).Text = "Address : " & PtAddress2
            End With

            Dim title5 As tDosTbl = dl.GetClone(title3, "TITLE5", eHoriAlign.LEFT, eEscPrint.NORMAL, eStrngCase.Normal, 0)
            With title5
                .Cols(0).Text = BusinessData.Options.Company.tin
                ' The party's CrAcGSTN is labelled by its trimmed length: 15 characters prints
                ' GSTN, 10 prints PAN, and any other length, empty included, prints "GSTN : N/A".
                ' The DL part always shows RegNo.
                If Len(regNo.ToString.Trim) = 15 Then
                    .Cols(1).Text = "GSTN : " & regNo & " DL : " & nameDL
                ElseIf Len(regNo.ToString.Trim) = 10 Then
                    .Cols(1).Text = "PAN : " & regNo & " DL : " & nameDL
                Else
                    .Cols(1).Text = "GSTN : N/A DL : " & nameDL
                End If
            End With

            ' title6 is given the name TITLE5 as well. It shows the company DL number together
            ' with the party's phone and state code.
            Dim title6 As tDosTbl = dl.GetClone(title3, "TITLE5", eHoriAlign.LEFT, eEscPrint.NORMAL, eStrngCase.Normal, 0)
            With title6
                .Cols(0).Text = "DL : " & BusinessData.Options.Company.dl_no
                .Cols(1).Text = "Contact No- " & PhoneNo & " State- " & state
            End With

            ' ToTable appends rows in call order, so the title block comes before the item header.
            dl.ToTable(taxinvoice)
            dl.ToTable(title2)
            dl.ToTable(title3)
            dl.ToTable(title4)
            dl.ToTable(title5)
            dl.ToTable(title6)

            'table data
            Dim Mfg As String = "MFG"
            Dim mybatch As String = "Batch"
            Dim expdt As String = "Exp"
            Dim nm As String = "Description & Pack"
            Dim qty As String = "Qty"
            Dim freeqty As String = "Fr."
            Dim HSNCODE As String = "HSN"
            Dim mrpall As String = "MRP"
            Dim billrate As String = "Rate"
            Dim disc As String = "DISC"
            Dim tax As String = "GST"
            Dim NetAmtitem As String = "Amount"

            ' dLine is a rule row. It is added above and below the column header, both in the
            ' table and in the repeated set.
            Dim dLine As tDosTbl = dl.GetLine(0, eHoriAlign.LEFT)

            ' The item row has twelve columns whose first SetColumnAttribs arguments add up to 95.
            ' Its texts are first set to the captions for the header row, and then the same object
            ' is reused for every item.
            Dim cloneHeader As tDosTbl = dl.GetClone(c_t)
            With cloneHeader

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
                .Cols(0).SetColumnAttribs(4, False, 1)
                .Cols(1).SetColumnAttribs(10, False, 1)
                .Cols(2).SetColumnAttribs(6, False, 1)
                .Cols(3).SetColumnAttribs(19, False, 1)
                .Cols(4).SetColumnAttribs(7, True, 1)
                .Cols(5).SetColumnAttribs(6, True, 1)
                .Cols(6).SetColumnAttribs(9, True, 1)
                .Cols(7).SetColumnAttribs(8, True, 1)
                .Cols(8).SetColumnAttribs(8, True, 1)
                .Cols(9).SetColumnAttribs(6, True, 1)
                .Cols(10).SetColumnAttribs(4, True, 1)
                .Cols(11).SetColumnAttribs(8, True, 1)

                .Cols(0).Text = Mfg
                .Cols(1).Text = mybatch
                .Cols(2).Text = expdt
                .Cols(3).Text = nm

                .Cols(4).Text = qty

                .Cols(5).Text = freeqty

                .Cols(6).Text = HSNCODE


                .Cols(7).Text = mrpall
                .Cols(8).Text = billrate
                .Cols(9).Text = disc
                .Cols(10).Text = tax
                .Cols(11).Text = NetAmtitem
            End With

            dl.ToTable(dLine)
            dl.ToTable(cloneHeader)
            dl.ToTable(dLine)

            ' Only taxinvoice through title4 and the header block are registered with ToRepeat.
            ' title5 and title6 appear only through the ToTable calls above.
            dl.ToRepeat(taxinvoice)
            dl.ToRepeat(title2)
            dl.ToRepeat(title3)
            dl.ToRepeat(title4)

            dl.ToRepeat(dLine)
            dl.ToRepeat(cloneHeader)
            dl.ToRepeat(dLine)

            Dim bcount As Integer = 0

            ' For each item, the texts of cloneHeader are overwritten and it is passed to ToTable
            ' again. Both branches set the escape codes of the description and MRP columns, so an
            ' underline from a row with remarks does not carry over to the next row.
            For Each dr As DataRow In BsItemLedger.DataSource.Rows
                If Len(dr("remarks").ToString.Trim) > 0 Then
                    cloneHeader.Cols(3).EscCode = eEscPrint.UNDERLINE
                    cloneHeader.Cols(7).EscCode = eEscPrint.UNDERLINE
                Else
                    cloneHeader.Cols(3).EscCode = eEscPrint.NORMAL
                    cloneHeader.Cols(7).EscCode = eEscPrint.NORMAL
                End If
                ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                ' "ABC" and a gap stays before the next column.
                If Len(dr("MFG").ToString) > 3 Then
                    Mfg = dr("MFG").ToString.Substring(0, 3)
                Else
                    Mfg = dr("MFG").ToString
                End If


                ' Only the last 9 characters of the batch are kept. For example, "BATCH12345"
                ' prints as "ATCH12345".
                mybatch = Right(dr("mybatch").ToString, 9)

                ' An empty expiry prints blank. Otherwise it prints as a two-digit month and a
                ' two-digit year.
                If dr("expdt").ToString <> "" Then
                    expdt = CType(dr("expdt"), Date).ToString("MM/yy")
                Else
                    expdt = ""
                End If

                ' Item names longer than 18 characters are cut to their first 18.
                If Len(dr("nm").ToString) > 18 Then
                    nm = dr("nm").ToString.Substring(0, 18)
                Else
                    nm = dr("nm").ToString
                End If

                qty = dl.Tools.FormatDec(CType(dr("qty"), Decimal), 1)

                ' A free quantity of zero or less prints as blank instead of 0.0.
                If dr("freeqty") > 0 Then
                    freeqty = dl.Tools.FormatDec(CType(dr("freeqty"), Decimal), 1)
                Else
                    freeqty = ""
                End If

                If dr("hsn").ToString.Trim = "" Then
                    HSNCODE = ""
                Else
                    HSNCODE = dr("hsn").ToString.Trim
                End If

                mrpall = dl.Tools.FormatDec(CType(dr("mrpall"), Decimal), 2)
                billrate = dl.Tools.FormatDec(CType(dr("billrate"), Decimal), 2)
                ' The two discount percentages are added and shown as a negative number. For
                ' example, 5 and 2 print as -7.00.
                disc = dl.Tools.FormatDec(CType((dr("tradediscpercent") + dr("idiscPercent")) * -1, Decimal), 2)
                ' The tax percent is printed with no decimals.
                tax = dl.Tools.FormatDec(CType(dr("taxpercent"), Decimal), 0)
                NetAmtitem = dl.Tools.FormatDec(CType(dr("NetAmt"), Decimal), 2)

                With cloneHeader

                    .Cols(0).Text = Mfg
                    .Cols(1).Text = mybatch
                    .Cols(2).Text = expdt
                    .Cols(3).Text = nm

                    .Cols(4).Text = qty

                    .Cols(5).Text = freeqty

                    .Cols(6).Text = HSNCODE


                    .Cols(7).Text = mrpall
                    .Cols(8).Text = billrate
                    .Cols(9).Text = disc
                    .Cols(10).Text = tax
                    .Cols(11).Text = NetAmtitem
                End With
                dl.ToTable(cloneHeader)
            Next
            ' Everything from here on goes to the summary band, starting with a rule line below
            ' the items.
            dl.ToSummaryBand(dl.GetLine(0, eHoriAlign.LEFT))
            ' line3 is added twice. The first time it holds the captions, with the total net
            ' amount at the far right. The second time it holds the values, with the add label and
            ' add amount at the right.
            Dim line3 As tDosTbl = dl.GetNew

            With line3
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols(0).SetColumnAttribs(10, True, 1)
                .Cols(1).SetColumnAttribs(10, True, 1)
                .Cols(2).SetColumnAttribs(10, True, 1)
                .Cols(3).SetColumnAttribs(10, True, 1)
                .Cols(4).SetColumnAttribs(10, True, 1)
                .Cols(5).SetColumnAttribs(35, True, 1)
                .Cols(6).SetColumnAttribs(10, True, 1)
                .Cols(0).Text = "TotalItem"
                .Cols(1).Text = "Taxable"
                If Not isOtherState Then
                    .Cols(2).Text = "CGST"
                    .Cols(3).Text = "SGST"
                Else
                    .Cols(2).Text = "IGST"
                    .Cols(3).Text = ""
                End If

                .Cols(4).Text = "GST"
                .Cols(5).Text = "Amount"

                .Cols(6).Text = .FormatDec(totalAmount, 2)
            End With

            dl.ToSummaryBand(line3)


            With line3
                .Cols(0).Text = .FormatDec(totalItem, 0)
                ' The Taxable column shows NetAmt, which is the master's dr_amt, not a sum from
                ' itemtran.
                .Cols(1).Text = .FormatDec(NetAmt, 2)
                If Not isOtherState Then
                    ' Within a state, the tax is split evenly. For example, taxtotal 180 prints
                    ' CGST 90.00 and SGST 90.00, while another state prints IGST 180.00 and leaves
                    ' SGST blank. Column 4 always shows the full tax.
                    .Cols(2).Text = .FormatDec(taxtotal / 2, 2)
                    .Cols(3).Text = .FormatDec(taxtotal / 2, 2)
                Else
                    .Cols(2).Text = .FormatDec(taxtotal, 2)
                    .Cols(3).Text = ""
                End If

                .Cols(4).Text = .FormatDec(taxtotal, 2)
                .Cols(5).Text = AddLabel
                .Cols(6).Text = .FormatDec(AddAmt, 2)
            End With

            dl.ToSummaryBand(line3)
            Dim line5 As tDosTbl = dl.GetNew

            With line5
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols(0).SetColumnAttribs(20, True, 1)
                .Cols(1).SetColumnAttribs(10, True, 1)
                .Cols(2).SetColumnAttribs(20, True, 1)
                .Cols(3).SetColumnAttribs(10, True, 1)
                .Cols(4).SetColumnAttribs(25, True, 1)
                .Cols(5).SetColumnAttribs(10, True, 1)
                .Cols(0).Text = "Discount"
                ' The discount total is printed negated. For example, 30 prints as -30.00.
                .Cols(1).Text = .FormatDec(totalBilldisc * -1, 2)
                .Cols(2).Text = "Free"
                .Cols(3).Text = .FormatDec(totalFree, 2)
                .Cols(4).Text = LessLabel
                .Cols(5).Text = .FormatDec(LessAmt, 2)
            End With

            dl.ToSummaryBand(line5)

            ' This row carries the adjustment label and amount from BsTran next to the round-off
            ' amount.
            Dim adjustmentLine As tDosTbl = dl.GetNew
            With adjustmentLine
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols(0).SetColumnAttribs(50, True, 1)
                .Cols(1).SetColumnAttribs(10, True, 1)
                .Cols(2).SetColumnAttribs(25, True, 1)
                .Cols(3).SetColumnAttribs(10, True, 1)
                .Cols(0).Text = AdjustmentLabel
                .Cols(1).Text = .FormatDec(AdjustmentValue, 2)
                .Cols(2).Text = "Rounded"
                .Cols(3).Text = .FormatDec(roundoff, 2)
            End With
            dl.ToSummaryBand(adjustmentLine)
            dl.ToSummaryBand(dl.GetLine(0, eHoriAlign.LEFT))

            Dim g1Str As tDosTbl = dl.GetNew
            With g1Str

                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols(0).SetColumnAttribs(58, False, 1)
                .Cols(1).SetColumnAttribs(27, True, 1)
                .Cols(2).SetColumnAttribs(10, True, 1)
                ' The gross amount from BsTran is spelt out in words on the left and repeated as
                ' the NET figure on the right.
                .Cols(0).Text = .NumSpell(Val(totalValueBeforeTax))
                .Cols(1).Text = "NET"
                .Cols(2).Text = .FormatDec(totalValueBeforeTax, 2)
            End With

            dl.ToSummaryBand(g1Str)
            ' g1Str is reused for a second row that holds only remark or balance text, so columns
            ' 1 and 2 are cleared.
            With g1Str
                Dim lastLedNetBal As Decimal
                ' When PrintBalanceOnBill is set, the party's NetBalance is combined with the
                ' remarks. For example, a balance of 1500 with remarks "Urgent" gives "Last ledger
                ' Balance is 1500 :: Urgent", and a zero balance with no remarks leaves the row
                ' blank.
                If ModuleMain1.oOPTION1.PrintBalanceOnBill Then
                    lastLedNetBal = 0
                    lastLedNetBal = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                    If Not IsDBNull(lastLedNetBal) Then
                        If lastLedNetBal <> 0 Then
                            lastLedNetBal = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                        Else
                            lastLedNetBal = 0
                        End If
                    End If
                    If (lastLedNetBal = 0) And Len(Remarks) > 0 Then
                        .Cols(0).Text = Remarks
                    ElseIf Len(Remarks) = 0 And lastLedNetBal <> 0 Then
                        .Cols(0).Text = "Last ledger Balance is " & lastLedNetBal.ToString
                    ElseIf lastLedNetBal <> 0 And Len(Remarks) > 0 Then
                        .Cols(0).Text = "Last ledger Balance is " & lastLedNetBal.ToString & " :: " & Remarks
                    Else
                        .Cols(0).Text = ""
                    End If
                Else
                    ' With the option off, only the journal remarks are printed, if there are any.
                    If Len(Remarks) > 0 Then
                        .Cols(0).Text = Remarks
                    Else
                        .Cols(0).Text = ""
                    End If
                End If
                .Cols(1).Text = ""
                .Cols(2).Text = ""
            End With
            dl.ToSummaryBand(g1Str)

            Dim g2 As tDosTbl = dl.GetNew


            With g2
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols(0).SetColumnAttribs(60, True, 1)
                .Cols(1).SetColumnAttribs(35, True, 1)
                .Cols(0).Align = eHoriAlign.LEFT
                ' The left text is chosen in this order: the billRemarks option when it is
                ' non-empty, then the last-payment line when LastPaidAmount > 0, then the bare
                ' text.
                .Cols(0).Text = "Remarks: " & Remarks
                If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                    .Cols(0).Text = "Hisab EBA" & ModuleMain1.oOPTION1.billRemarks
                Else
                    If LastPaidAmount > 0 Then
                        ' For example, LastPaidAmount 2500 prints "Rs 2500", then the date as
                        ' day-month-four-digit year, then that entry's remarks.
                        .Cols(0).Text = "Hisab EBA: Last payment received Rs " & LastPaidAmount.ToString & "  Date : " & LastPaidDate.ToString("dd-MM-yyyy") & " " & AdjustmentReason
                    Else
                        .Cols(0).Text = "Hisab EBA"
                    End If
                End If
                ' The right-hand column signs the bill off with the company name.
                .Cols(1).Text = "For " & BusinessData.Options.Company.Name
            End With

            dl.ToSummaryBand(g2)
            Dim g3 As tDosTbl = dl.GetNew

            With g3
                .Cols.Add(.GetNew)
                .Cols.Add(.GetNew)
                .Cols(0).SetColumnAttribs(55, True, 1)
                .Cols(1).SetColumnAttribs(40, True, 1)
                .Cols(0).Align = eHoriAlign.LEFT
                .Cols(0).Text = ""
                .Cols(1).Text = ""
            End With

            ' The empty row g3 is added twice, which leaves two blank rows at the foot of the
            ' bill.
            dl.ToSummaryBand(g3)
            dl.ToSummaryBand(g3)
            ' TableStop is called after every row and band has been added. Afterwards dl is
            ' cleared.
            dl.TableStop()
            dl = Nothing
        Catch ex As Exception
            ' Any exception raised while building the bill is passed to ShowError and not
            ' rethrown, so the rest of the rows are not added.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub


End Class
End Namespace
