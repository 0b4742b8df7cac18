' Builds a GST tax invoice for one journal as a fixed-width DOS text table printed at 12
' characters per inch. SaleBill5 first gathers values from several sources: the current rows of
' the three binding sources, aggregate queries on itemtran for the journal, and lookups in
' accDetails, journal and AccLedgerList. It then writes rows to a single DosTable in print order:
' title and party header rows, the column heading, one row per item in BsItemLedger's table, and
' finally the summary band with tax split, discounts, add/less, rounding, net amount, balance or
' remarks and a signature line. Each row is a tDosTbl, either cloned from a one-column template or
' built fresh, given column widths and texts, and handed to ToTable, ToRepeat or ToSummaryBand.
' TableStop ends the table, and any exception on the way goes to ShowError instead.
Imports HisabSys

Namespace HisabGST.oReports
Partial Public Class DOS

    ''' <summary>
    ''' BsItemLedger must be set, have a current row and have a DataTable as its DataSource, because
    ''' it is read without any null or count check. BsMaster and BsTran are checked for Nothing and
    ''' emptiness, but the BsTran branch also reads BsMaster.Current, so a transaction row needs a
    ''' master row as well. journalID names the DosTable and filters every itemtran query.
    ''' </summary>
    Sub SaleBill5(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
        Dim eStatus As eRepoStatus
        Try
            eStatus = eRepoStatus.NA
            ' Page setup uses the bill paper size and the given margins. Automatic page numbering
            ' is switched off with SwithOn = False, although its prefix and bottom-right alignment
            ' are still filled in.
            Dim doc As New Reports.tPgSettings
            With doc
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With

            ' All rows of the bill go into this one table, named after the journal ID. The column
            ' widths set below add up to 95 characters for most rows.
            Dim Tbl As New Reports.DosTable(journalID.ToString, doc, eDotPitch.CPI12, 0, 0)
            With Tbl
                .ShowMarginBoundsInPreview = True
                'define columns for rows or table templates
                Dim ColTabTi As Reports.tDosTbl = .GetNew
                With ColTabTi
                    .Text = "Row Template"
                End With

                ' A single centred, underlined title line, followed by a centred blank line; both
                ' have SkipFullCompress set.
                Dim taxtitleInvoice As Reports.tDosTbl = .GetClone(ColTabTi, "    TAX INVOICE")
                With taxtitleInvoice
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Underline
                    .SkipFullCompress = True
                End With

                Dim blankroeExtra As Reports.tDosTbl = .GetClone(ColTabTi, "")
                With blankroeExtra
                    .Align = eHoriAlign.Center
                    .SkipFullCompress = True
                End With

                'get data in variables
                Dim hasMasterRecord As Boolean = False
                Dim Mamt As Decimal = 0
                Dim Mbillid As String = ""
                Dim billdate As String = ""
                Dim DueDate As String = ""
                Dim ClientContact As String = ""
                Dim creditlimit As Integer = 0

                ' N1 of the credited account is used as a number of days. A value of 30 makes the
                ' due date 30 days after the journal date.
                ' Memo number, dates, amount and phone are filled only when the master has a row;
                ' otherwise they print blank or zero.
                If BsMaster IsNot Nothing Then
                    ' Master values come from BsMaster.Current, the row the binding source
                    ' currently points at, which is not necessarily its first row.
                    If BsMaster.Count > 0 Then
                        ' The credited account's N1 is read as text and passed through Val, so a
                        ' NULL or non-numeric value gives 0 days and a due date equal to the
                        ' journal date.
                        creditlimit = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))
                        Mamt = BsMaster.Current("dr_amt")
                        Mbillid = BsMaster.Current("voucher_id")
                        ' billdate goes into the memo line of the header, and Mamt later fills the
                        ' Taxable total in the summary.
                        billdate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        DueDate = .Tools.DateAny(DateAdd(DateInterval.Day, creditlimit, BsMaster.Current("journal_dt")))

                        ' The phone number is printed only when the party's GSTN field is neither
                        ' 15 nor 10 characters long after trimming.
                        ClientContact = BsItemLedger.Current("Phone").ToString

                    End If
                End If

                Dim hasTranRecord As Boolean = False

                Dim GrossAmount As String = ""
                Dim RoundOffAmount As String = ""
                Dim GrossAmt As Decimal = 0
                Dim TotAddition As Decimal = 0
                Dim TotLess As Decimal = 0
                Dim RoundOffAmt As Decimal = 0
                Dim AreaDesc As String = ""
                Dim RelevantAddress As String = ""
                ' OtherState from the item ledger's current row chooses the tax split in the
                ' summary: False prints CGST and SGST halves, and True prints the whole tax as
                ' IGST.
                hasTranRecord = BsItemLedger.Current("OtherState")
                Dim Druglic As String = ""
                Druglic = BsItemLedger.Current("RegNo").ToString
                Dim TotMrp As Decimal = 0
                Dim TotTrade As Decimal = 0
                Dim TotDisc As Decimal = 0
                Dim TotFREE As Decimal = 0
                Dim TotRowCount As Integer = 0
                Dim TotED As Decimal = 0
                Dim TOTNetAmount As Decimal = 0

                Dim totalitemDiscpercent As Decimal = 0
                Dim totalTRadediscpercent As Decimal = 0
                Dim totaladdicdiscpercent As Decimal = 0

                Dim TotTax As Decimal = 0
                ' Returns one aggregate row for the journal: item count, MRP value of total
                ' quantity, net amount, trade value, ED, free goods valued at MRP, and tax. For
                ' example, freeqty 2 at MRP 25 adds 50 to totFree. COUNT gives 0 for a journal
                ' with no items.
                Dim sql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString

                Using dr As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(sql, eConnString.BussinessOrData)
                    If dr.HasRows Then
                        ' The aggregate query yields a single row, so the loop assigns each total
                        ' once.
                        Do While dr.Read
                            TotRowCount = dr("totCount")
                            TotMrp = dr("totMRP")
                            TOTNetAmount = dr("totAmount")
                            TotTrade = dr("totTrade")
                            TotED = dr("totED")
                            TotFREE = dr("totFree")
                            TotTax = dr("totTax")
                        Loop
                    End If
                End Using

                ' Discounts are worked out per line on the rate less ED. A 10% item discount on
                ' rate 50, ED 0 and qty 4 gives 10*50*4*0.01 = 20, and a 5% trade discount on the
                ' same line gives 10. The combined 30 is printed as a negative figure in the
                ' second summary row.
                totalitemDiscpercent = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totalTRadediscpercent = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totaladdicdiscpercent = totalitemDiscpercent + totalTRadediscpercent


                ' These defaults apply when BsTran is empty: plain Add/Less captions, no
                ' adjustment caption and zero amounts.
                Dim AddCaption As String = "Add"
                Dim LessCaption As String = "Less"
                Dim AdjCaption As String = ""
                Dim AreaName As String = ""
                Dim Remarks As String = ""
                Dim Adjustment As Decimal = 0


                ' The last payment defaults to now and zero. The footer mentions the last payment
                ' only when its amount is above zero, so this default date is never printed.
                Dim LastPaymentDate As Date = Now
                Dim LastPaymentAmount As Decimal = 0
                Dim LastPaymentRemarks As String = ""


                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then

                        ' Gross, addition, less, round-off and adjustment amounts are taken from
                        ' the transaction row as stored and printed without recomputation. T1 is
                        ' printed after "Customer:" and T11 after "Address :" in the header.
                        GrossAmt = BsTran.Current("GrossAmt")
                        TotAddition = BsTran.Current("AddAmt")
                        TotLess = BsTran.Current("LessAmt")
                        RoundOffAmt = BsTran.Current("RoundOffAmt")
                        AreaDesc = BsTran.Current("T1")
                        RelevantAddress = BsTran.Current("T11")

                        ' Captions are built from the stored descriptions, so AddDescription
                        ' "Freight" gives "Add Freight". A blank AdjDescription falls back to
                        ' "Adjustment".
                        AddCaption = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        LessCaption = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        AdjCaption = BsTran.Current("AdjDescription").ToString.Trim

                        AddCaption = IIf(AddCaption.Length > 0, AddCaption, "Add")
                        LessCaption = IIf(LessCaption.Length > 0, LessCaption, "Less")
                        AdjCaption = IIf(AdjCaption.Length > 0, AdjCaption, "Adjustment")

                        Adjustment = BsTran.Current("AdjAmt")
                        AreaName = BsItemLedger.Current("RouteName")

                        Remarks = BsMaster.Current("journal_remarks")
                        ' Fetches the latest Receive or Journal entry for the same credited
                        ' account, newest journal_dt first. Its date, amount and remarks feed the
                        ' footer line.
                        Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dt.Rows.Count > 0 Then
                                LastPaymentDate = dt.Rows(0).Item("journal_dt").ToString
                                ' Val on the text turns a NULL dr_amt into 0, which keeps the
                                ' last-payment text out of the footer.
                                LastPaymentAmount = Val(dt.Rows(0).Item("dr_amt").ToString)
                                LastPaymentRemarks = dt.Rows(0).Item("journal_remarks").ToString
                            End If
                        End Using
                    End If
                End If
                Dim gstn As String = ""
                gstn = BsItemLedger.Current("CrAcGSTN").ToString


                'define columns for rows or table templates
                Dim ColTabTI2 As Reports.tDosTbl = .GetClone(ColTabTi, "TITLE2")
                Dim LeftTop As Reports.tDosTbl = .GetClone(ColTabTi)
                Dim RightTop As Reports.tDosTbl = .GetClone(ColTabTi)
                With ColTabTI2

                    With .Cols
                        .Add(LeftTop)
                        .Add(RightTop)
                        .Item(0).SetColumnAttribs(45, False, 1)
                        .Item(1).SetColumnAttribs(45, False, 1)
                        .Item(0).EscCode = eEscPrint.Bold + eEscPrint.Underline
                        .Item(1).EscCode = eEscPrint.Bold + eEscPrint.Underline
                        .Item(0).Align = eHoriAlign.Left
                        .Item(1).Align = eHoriAlign.Left
                        .Item(0).Text = BusinessData.Options.Company.Name
                        .Item(1).Text = "Memo No: " & Mbillid & " Date:" & billdate
                    End With
                End With

                ' Row 3 sets the 45/50 two-column layout. Rows 4, 5 and the DL row are cloned from
                ' it and change only their texts, with company lines on the left and customer
                ' details on the right.
                Dim ColTabTI3 As Reports.tDosTbl = .GetClone(ColTabTi, "TITLE3")
                Dim LeftTop3 As Reports.tDosTbl = .GetClone(ColTabTi)
                Dim RightTop3 As Reports.tDosTbl = .GetClone(ColTabTi)
                With ColTabTI3

                    With .Cols
                        .Add(LeftTop3)
                        .Add(RightTop3)
                        .Item(0).SetColumnAttribs(45, False, 1)
                        .Item(1).SetColumnAttribs(50, False, 1)
                        .Item(0).EscCode = eEscPrint.Normal
                        .Item(1).EscCode = eEscPrint.Normal
                        .Item(1).Align = eHoriAlign.Left
                        .Item(0).Text = BusinessData.Options.Company.Address1
                        .Item(1).Text = "Customer: " & AreaDesc & " [" & AreaName & "]"
                    End With
                End With


                ' Row 3 shows T1 with the route name in brackets; this row pairs Address2 with
                ' T11.
                Dim ColTabTI4 As Reports.tDosTbl = .GetClone(ColTabTI3, "TITLE4")
                With ColTabTI4
                    With .Cols
                        .Item(0).Text = BusinessData.Options.Company.Address2
                        .Item(1).Text = "Address : " & RelevantAddress
                    End With
                End With

                Dim ColTabTI5 As Reports.tDosTbl = .GetClone(ColTabTI3, "TITLE5")
                With ColTabTI5
                    With .Cols
                        ' The TIN and registration number are joined without any separator.
                        .Item(0).Text = BusinessData.Options.Company.tin & BusinessData.Options.Company.reg_no

                        ' The trimmed length picks the label: 15 characters print as GSTN, 10 as
                        ' PAN, and anything else, including blank, prints N/A with the contact
                        ' phone. The value itself is printed untrimmed.
                        If Len(gstn.ToString.Trim) = 15 Then
                            .Item(1).Text = "GSTN : " & gstn
                        ElseIf Len(gstn.ToString.Trim) = 10 Then
                            .Item(1).Text = "PAN : " & gstn
                        Else
                            .Item(1).Text = "GSTN : N/A: Contact No- " & ClientContact
                        End If

                    End With
                End With
                ' Drug licence row: the company's dl_no against RegNo from the item ledger's
                ' current row.
                Dim ColTabTI10 As Reports.tDosTbl = .GetClone(ColTabTI3, "TITLE5")
                With ColTabTI10
                    With .Cols

                        .Item(0).Text = "DL : " & BusinessData.Options.Company.dl_no
                        .Item(1).Text = "DL : " & Druglic

                    End With
                End With
                ' The header rows are written once here, in this order.
                .ToTable(taxtitleInvoice)
                .ToTable(blankroeExtra)
                .ToTable(ColTabTI2)
                .ToTable(ColTabTI3)
                .ToTable(ColTabTI4)
                .ToTable(ColTabTI5)
                .ToTable(ColTabTI10)

                ' The column heading has 11 columns whose widths (28, 7, 7, 5, 5, 8, 6, 7, 5, 7,
                ' 8) add up to 93 characters. The second SetColumnAttribs argument is False only
                ' for the description and HSN columns.
                Dim desclbl As String = "Description & Pack"
                Dim mrplbl As String = "MRP"
                Dim qtylbl As String = "Qty"
                Dim freelbl As String = "Fr."
                Dim hsnlbl As String = "HSN"
                Dim ratelbl As String = "Rate"
                Dim idisclbl As String = "I.DIS"
                Dim tdisclbl As String = "T.DIS"
                Dim gstlbl As String = "GST%"
                Dim netlbl As String = "Nett"
                Dim amountlbl As String = "Amount"
                ' GetLine gives a rule row, used to frame the heading above and below.
                Dim doubleLine As Reports.tDosTbl = .GetLine
                Dim ColTabHead As Reports.tDosTbl = .GetClone(ColTabTi)
                With ColTabHead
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
                    .Cols(0).SetColumnAttribs(28, False, 1)
                    .Cols(1).SetColumnAttribs(7, True, 1)
                    .Cols(2).SetColumnAttribs(7, True, 1)
                    .Cols(3).SetColumnAttribs(5, True, 1)
                    .Cols(4).SetColumnAttribs(5, False, 1)
                    .Cols(5).SetColumnAttribs(8, True, 1)
                    .Cols(6).SetColumnAttribs(6, True, 1)
                    .Cols(7).SetColumnAttribs(7, True, 1)
                    .Cols(8).SetColumnAttribs(5, True, 1)
                    .Cols(9).SetColumnAttribs(7, True, 1)
                    .Cols(10).SetColumnAttribs(8, True, 1)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(2).EscCode = eEscPrint.Bold
                    .Cols(3).EscCode = eEscPrint.Bold
                    .Cols(4).EscCode = eEscPrint.Bold
                    .Cols(5).EscCode = eEscPrint.Bold
                    .Cols(6).EscCode = eEscPrint.Bold
                    .Cols(7).EscCode = eEscPrint.Bold
                    .Cols(8).EscCode = eEscPrint.Bold
                    .Cols(9).EscCode = eEscPrint.Bold
                    .Cols(10).EscCode = eEscPrint.Bold
                    .Cols(0).Text = desclbl
                    .Cols(1).Text = mrplbl
                    .Cols(2).Text = qtylbl
                    .Cols(3).Text = freelbl
                    .Cols(4).Text = hsnlbl
                    .Cols(5).Text = ratelbl
                    .Cols(6).Text = idisclbl
                    .Cols(7).Text = tdisclbl
                    .Cols(8).Text = gstlbl
                    .Cols(9).Text = netlbl
                    .Cols(10).Text = amountlbl
                End With
                .ToTable(doubleLine)
                .ToTable(ColTabHead)
                .ToTable(doubleLine)

                ' The title, the first three party rows and the framed heading are also passed to
                ' ToRepeat; the GST/PAN row and the DL row are not.
                .ToRepeat(taxtitleInvoice)
                .ToRepeat(ColTabTI2)
                .ToRepeat(ColTabTI3)
                .ToRepeat(ColTabTI4)
                .ToRepeat(doubleLine)
                .ToRepeat(ColTabHead)
                .ToRepeat(doubleLine)

                'define columns for data rows/data table

                Dim rowCounter As Integer = 0
                Dim Desc As String = ""
                Dim MRP As String = ""
                Dim Qty As String = ""
                Dim Free As String = ""
                Dim HSN As String = ""
                Dim RATE As String = ""
                Dim IDISC As String = ""
                Dim TDISC As String = ""
                Dim GST As String = ""
                Dim NETT As String = ""
                Dim amount As String = ""
                ' ColTabHead is reused for every item, so its 11 columns and widths from the
                ' heading carry over. Each pass overwrites the texts, sets every column bold and
                ' writes the row with ToTable. Rows are read straight from the DataSource table in
                ' table order, so any sort or filter on the BindingSource plays no part.
                For Each Row As DataRow In BsItemLedger.DataSource.Rows

                    If Len(Row.Item("remarks").ToString.Trim) > 0 Then
                        ColTabHead.Cols(0).EscCode = eEscPrint.Bold + eEscPrint.Underline
                        ColTabHead.Cols(1).EscCode = eEscPrint.Bold + eEscPrint.Underline
                    Else
                        ColTabHead.Cols(0).EscCode = eEscPrint.Normal
                        ColTabHead.Cols(1).EscCode = eEscPrint.Normal
                    End If

                    ' Names longer than 36 characters are cut to their first 35. A 40-character
                    ' name prints 35 characters, while a 36-character name prints whole.
                    If Len(Row.Item("nm").ToString) > 36 Then
                        Desc = Row.Item("nm").ToString.Substring(0, 35)
                    Else
                        Desc = Row.Item("nm").ToString
                    End If

                    MRP = .Tools.FormatDec(Row.Item("mrpall"), 2)
                    Qty = .Tools.FormatDec(Row.Item("qty"), 1)

                    ' Free quantity is shown only when it is above zero, so lines with no free
                    ' goods leave the column blank.
                    If Row.Item("freeqty") > 0 Then
                        Free = .Tools.FormatDec(Row.Item("freeqty"), 1)
                    Else
                        Free = ""
                    End If

                    ' A blank or space-only HSN prints empty; otherwise at most its first 8
                    ' characters are kept.
                    If Row.Item("hsn").ToString.Trim = "" Then

                        HSN = ""
                    Else

                        HSN = Left(Row.Item("hsn").ToString, 8)
                    End If

                    RATE = .Tools.FormatDec(Row.Item("billrate"), 2)
                    IDISC = .Tools.FormatDec(Row.Item("idiscPercent"), 2)
                    TDISC = .Tools.FormatDec(Row.Item("tradediscpercent"), 2)
                    GST = .Tools.FormatDec(Row.Item("taxpercent"), 1)

                    ' Nett spreads the net amount over paid plus free quantity, so NetAmt 200 with
                    ' qty 8 and freeqty 2 gives 200/10 = 20.00. It falls back to "0" when the
                    ' amount is not positive or the quantities add to zero, which keeps the
                    ' division away from zero.
                    If Row.Item("NetAmt") > 0 And (Row.Item("qty") + Row.Item("freeqty")) > 0 Then
                        NETT = .Tools.FormatDec(Row.Item("NetAmt") / (Row.Item("qty") + Row.Item("freeqty")), 2)
                    Else
                        NETT = "0"
                    End If

                    amount = .Tools.FormatDec(Row.Item("NetAmt"), 2)
                    '*** Item Rows
                    rowCounter += 1

                    With ColTabHead
                        .Cols(0).EscCode = eEscPrint.Bold
                        .Cols(1).EscCode = eEscPrint.Bold
                        .Cols(2).EscCode = eEscPrint.Bold
                        .Cols(3).EscCode = eEscPrint.Bold
                        .Cols(4).EscCode = eEscPrint.Bold
                        .Cols(5).EscCode = eEscPrint.Bold
                        .Cols(6).EscCode = eEscPrint.Bold
                        .Cols(7).EscCode = eEscPrint.Bold
                        .Cols(8).EscCode = eEscPrint.Bold
                        .Cols(9).EscCode = eEscPrint.Bold
                        .Cols(10).EscCode = eEscPrint.Bold
                        .Cols(0).Text = Desc
                        .Cols(1).Text = MRP
                        .Cols(2).Text = Qty
                        .Cols(3).Text = Free
                        .Cols(4).Text = HSN
                        .Cols(5).Text = RATE
                        .Cols(6).Text = IDISC
                        .Cols(7).Text = TDISC
                        .Cols(8).Text = GST
                        .Cols(9).Text = NETT
                        .Cols(10).Text = amount

                    End With

                    .ToTable(ColTabHead)

                Next

                ' The summary band starts with a rule; its rows print in the order they are added
                ' below.
                .ToSummaryBand(.GetLine)

                'Summary row columns and band
                Dim ColTabSumm As Reports.tDosTbl = .GetNew
                With ColTabSumm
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
                    If hasTranRecord = False Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                    End If
                    .Cols(4).Text = "GST"
                    .Cols(5).Text = "Amount"

                    ' The first summary row already carries the item net total, the SUM of NetAmt,
                    ' beside the "Amount" caption.
                    .Cols(6).Text = .FormatDec(TOTNetAmount, 2)
                End With
                .ToSummaryBand(ColTabSumm)

                With ColTabSumm
                    .Cols(0).Text = .FormatDec(TotRowCount, 0)
                    ' Taxable prints the master's dr_amt, not a sum taken from itemtran.
                    .Cols(1).Text = .FormatDec(Mamt, 2)
                    If hasTranRecord = False Then
                        ' A local sale splits the tax evenly, so TotTax 180 prints 90.00 as CGST
                        ' and 90.00 as SGST. An other-state sale prints 180.00 as IGST and leaves
                        ' the fourth column blank. The GST column shows the full 180 in both
                        ' cases.
                        .Cols(2).Text = .FormatDec(TotTax / 2, 2)
                        .Cols(3).Text = .FormatDec(TotTax / 2, 2)
                    Else
                        .Cols(2).Text = .FormatDec(TotTax, 2)
                        .Cols(3).Text = ""
                    End If
                    .Cols(4).Text = .FormatDec(TotTax, 2)
                    .Cols(5).Text = AddCaption
                    .Cols(6).Text = .FormatDec(TotAddition, 2)
                End With
                .ToSummaryBand(ColTabSumm)


                ' Second summary row (20, 10, 20, 10, 25, 10 = 95 characters): total discount as a
                ' negative figure, free goods at MRP, and the Less caption with its amount.
                Dim ColTabSumm1 As Reports.tDosTbl = .GetNew
                With ColTabSumm1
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
                    .Cols(1).Text = .FormatDec((totaladdicdiscpercent) * -1, 2)

                    .Cols(2).Text = "Free"
                    .Cols(3).Text = .FormatDec(TotFREE, 2)
                    .Cols(4).Text = LessCaption
                    .Cols(5).Text = .FormatDec(TotLess, 2)
                End With
                .ToSummaryBand(ColTabSumm1)


                ' Third summary row (50, 10, 25, 10 = 95 characters): the adjustment caption and
                ' amount, then the round-off.
                Dim ColTabSumm2 As Reports.tDosTbl = .GetNew
                With ColTabSumm2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(50, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(25, True, 1)
                    .Cols(3).SetColumnAttribs(10, True, 1)

                    .Cols(0).Text = AdjCaption
                    .Cols(1).Text = .FormatDec(Adjustment, 2)

                    .Cols(2).Text = "Rounded"
                    .Cols(3).Text = .FormatDec(RoundOffAmt, 2)
                End With
                .ToSummaryBand(ColTabSumm2)

                .ToSummaryBand(.GetLine)

                ' Net row (58, 27, 10 = 95 characters). Column 0 gets NumSpell of GrossAmt, taken
                ' through Val and its string form, and the right side shows "NET" with GrossAmt to
                ' 2 places.
                Dim ColNetTot As Reports.tDosTbl = .GetNew
                With ColNetTot
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(58, False, 1)
                    .Cols(1).SetColumnAttribs(27, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)

                    .Cols(0).Text = .NumSpell(Val(GrossAmt))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(GrossAmt, 2)
                End With
                .ToSummaryBand(ColNetTot)

                ' The same net-row object is reused for the balance/remarks line. Columns 1 and 2
                ' are blanked so that NET and the amount print only once.
                With ColNetTot
                    Dim ledgerBalance As Decimal
                    ' With PrintBalanceOnBill on, the credited account's NetBalance is read from
                    ' AccLedgerList by hID and combined with the master remarks. With the option
                    ' off, only the remarks print.
                    If ModuleMain1.oOPTION1.PrintBalanceOnBill Then
                        ledgerBalance = 0
                        ledgerBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                        If IsDBNull(ledgerBalance) Then
                        Else
                            If ledgerBalance <> 0 Then
                                ledgerBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                            Else
                                ledgerBalance = 0
                            End If

                        End If

                        ' If the balance is zero and there are no remarks, column 0 is cleared so
                        ' the amount in words from the row above is not repeated.
                        If ledgerBalance = 0 And Len(Remarks) > 0 Then
                            .Cols(0).Text = Remarks

                        ElseIf Len(Remarks) = 0 And ledgerBalance <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(ledgerBalance, 2).ToString
                        ElseIf ledgerBalance <> 0 And Len(Remarks) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(ledgerBalance, 2).ToString & " :: " & Remarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        If Len(Remarks) > 0 Then
                            .Cols(0).Text = Remarks
                        Else
                            .Cols(0).Text = ""
                        End If

                    End If

                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With
                .ToSummaryBand(ColNetTot)

                ' Signature row (60, 35). Column 0 ends up with the billRemarks option text after
                ' the fixed prefix. When that option is empty, it shows the last payment amount,
                ' date and remarks if a payment above zero was found. Column 1 signs for the
                ' company name.
                Dim ColSignTot As Reports.tDosTbl = .GetNew
                With ColSignTot
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(60, True, 1)
                    .Cols(1).SetColumnAttribs(35, True, 1)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & Remarks
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Soldalix EBA" & ModuleMain1.oOPTION1.billRemarks
                    Else

                        If LastPaymentAmount > 0 Then
                            ' LastPaymentAmount is printed with its plain ToString rather than
                            ' FormatDec, and the date always uses the dd-MM-yyyy pattern.
                            .Cols(0).Text = "Soldalix EBA: Last payment received Rs " & LastPaymentAmount.ToString & "  Date : " & LastPaymentDate.ToString("dd-MM-yyyy") & " " & LastPaymentRemarks
                        Else
                            .Cols(0).Text = "Soldalix EBA"
                        End If

                    End If

                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name

                End With
                .ToSummaryBand(ColSignTot)

                ' A blank two-column row (55, 40) is added twice, leaving two empty lines below
                ' the signature row.
                Dim ColSignTotEXTRARowLine As Reports.tDosTbl = .GetNew
                With ColSignTotEXTRARowLine
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(55, True, 1)
                    .Cols(1).SetColumnAttribs(40, True, 1)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(ColSignTotEXTRARowLine)

                .ToSummaryBand(ColSignTotEXTRARowLine)

                ' TableStop closes the table once the summary band is complete; it is reached only
                ' if nothing above threw.
                .TableStop()
            End With

        Catch ex As Exception
            ' Any exception from the queries or the row reads is reported through ShowError, and
            ' the sub returns without calling TableStop.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
