' Prints a text-mode sale bill for one journal entry through a DosTable report builder. Header
' values come from the current row of BsMaster, while item totals and discounts are aggregated
' from the itemtran table by journal ID. Charges, party address, tax figures and the last receipt
' come from BsTran, BsItemLedger and the journal table. The method adds title rows and then a
' column header between separator lines, registering both for repetition on later pages. It then
' writes one detail row per item ledger row, stacks several summary-band rows with totals, words
' and remarks, and closes with TableStop.
Imports HisabSys

Namespace HisabGST.oReports
    Partial Public Class DOS
        ''' <summary>
        ''' BsMaster and BsTran are checked for Nothing and empty before use, but BsItemLedger is
        ''' read at once with no such check. A missing or empty BsItemLedger therefore raises an
        ''' error that ends in the Catch block. Its DataSource is read late-bound through a Rows
        ''' property, so it must be a DataTable-like object.
        ''' </summary>
        Public Sub SaleBill2(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource)
            ' Every failure in building the bill, including database or cast errors, is handed to
            ' ShowError at the end, and the method then returns normally.
            Try
                Dim p As eRepoStatus = eRepoStatus.NA

                ' Page layout is fixed before the table is created, because the settings object is
                ' passed into the DosTable constructor.
                Dim PgSet As New HisabSys.Reports.tPgSettings
                With PgSet
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)
                    ' Automatic page numbering is switched off here, so the prefix and
                    ' bottom-right alignment set alongside it take effect only if SwithOn is
                    ' turned on.
                    With .AutoPgNo
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = eAutoPgnoAlign.BottomRight
                    End With
                End With

                ' Every dotted call inside this With block goes to this one DosTable instance, and
                ' the journal ID text is its first argument. Rows reach the output only through
                ' ToTable, ToRepeat and ToSummaryBand, in the order those calls are made.
                With New Reports.DosTable(journalID.ToString, PgSet, 1, 0, 0)
                    .ShowMarginBoundsInPreview = True
                    Dim Gst As Boolean = False
                    Dim CrAmt As Decimal = 0
                    Dim DueDT As String = ""
                    Dim BillDT As String = ""
                    Dim NxtBilldt As String = ""
                    Dim AccDaysNo As Integer = 0

                    ' When BsMaster is missing or empty, the header values keep their defaults:
                    ' empty memo number and dates, and zero credit days and amount.
                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            ' Credit days for the party come from column N1 of accDetails. A
                            ' missing or DBNull value leaves AccDaysNo at 0, so the next bill date
                            ' equals the bill date.
                            Dim accDaysValue As Object = oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & CLng(BsMaster.Current("CrAccID")).ToString)
                            If accDaysValue IsNot Nothing AndAlso Not IsDBNull(accDaysValue) Then AccDaysNo = CInt(accDaysValue)
                            ' CrAmt is the voucher's debit amount. The summary later shows CrAmt
                            ' minus the total discount beside the Gross label.
                            CrAmt = CDec(BsMaster.Current("dr_amt"))
                            ' voucher_id is held in DueDT and printed as the memo number in the
                            ' first title row.
                            DueDT = CStr(BsMaster.Current("voucher_id"))
                            BillDT = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                            ' The next bill date adds the credit days to the journal date. For
                            ' example, 15 credit days on the 10th of a month give the 25th of that
                            ' month.
                            NxtBilldt = .Tools.DateAny(DateAdd(DateInterval.Day, AccDaysNo, CDate(BsMaster.Current("journal_dt"))))
                        End If
                    End If
                    ''''''TEMPLATE ROW
                    Dim tRowTemplate As Reports.tDosTbl = .GetNew()
                    ' The template only carries a label text. Every title and item row below is
                    ' cloned from it and then given its own text and columns.
                    With tRowTemplate
                        .Text = "Row Template"
                    End With

                    ' The clone is created left-aligned and normal, and then overridden to centred
                    ' and enlarged. SkipFullCompress is set on it alone.
                    Dim titleCr As Reports.tDosTbl = .GetClone(tRowTemplate, "Memo No:" & DueDT & " " & "TAX INVOICE Date:" & BillDT, eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With titleCr
                        .Align = eHoriAlign.Center
                        .EscCode = eEscPrint.Enlarged
                        .SkipFullCompress = True
                    End With

                    Dim RegNo As String = ""
                    Dim repno As String = ""
                    Dim GrossAmt As Decimal = 0
                    Dim AddAmt As Decimal = 0
                    Dim LessAmt As Decimal = 0
                    Dim RoundOffAmt As Decimal = 0
                    Dim TCSAmt As Decimal = 0

                    Dim CompAddress As String = ""
                    Dim CrCompAddress As String = ""
                    Dim totCount As Integer = 0
                    Dim totTrade As Decimal = 0
                    Dim totED As Decimal = 0
                    Dim totMRP As Decimal = 0
                    Dim totFree As Decimal = 0
                    Dim totAmount As Decimal = 0
                    Dim TotDiscount As Decimal = 0
                    Dim TotTradeDisc As Decimal = 0
                    Dim TotIDisc As Decimal = 0
                    Dim TotTaxAmt As Decimal = 0

                    ' OtherState picks the tax layout for every summary row: True prints one IGST
                    ' figure, and False splits tax into CGST and SGST halves.
                    Gst = CBool(BsItemLedger.Current("OtherState"))

                    RegNo = BsItemLedger.Current("RegNo").ToString

                    ' An aggregate with no GROUP BY returns exactly one row. The loop below
                    ' therefore runs once and fills every total from that row.
                    Dim strGetItemCount As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString

                    Using readerItemTotals As SqlClient.SqlDataReader = oSQL.Run.Reader(strGetItemCount, eConnString.BussinessOrData)
                        If readerItemTotals.HasRows Then
                            Do While readerItemTotals.Read
                                ' The reader values are Objects assigned straight into typed
                                ' locals, which relies on implicit conversion.
                                totCount = readerItemTotals.Item("totCount")
                                totMRP = readerItemTotals.Item("totMRP")
                                totAmount = readerItemTotals.Item("totAmount")
                                totTrade = readerItemTotals.Item("totTrade")
                                totED = readerItemTotals.Item("totED")
                                totFree = readerItemTotals.Item("totFree")
                                TotTaxAmt = readerItemTotals.Item("totTax")
                            Loop
                        End If
                    End Using

                    'item
                    TotIDisc = CDec(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                    'trade
                    TotTradeDisc = CDec(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                    ' The trade discount uses the same base, and the two are added into the single
                    ' discount figure used by the summary rows.
                    TotDiscount = TotIDisc + TotTradeDisc

                    ' These labels are used as they stand only when BsTran is missing or empty.
                    ' Otherwise they are rebuilt from the row's descriptions.
                    Dim Add As String = "Add"
                    Dim Less As String = "Less"
                    Dim Adjustment As String = ""

                    Dim delBoy As String = ""
                    Dim remarks As String = ""
                    Dim AdjAmt As Decimal = 0

                    ' RcvDT starts at the current time and RcvAmt at 0, so with no receipt found,
                    ' the receipt sentence in the footer is skipped.
                    Dim RcvDT As Date = Now
                    Dim RcvAmt As Decimal = 0
                    Dim RcvRemakrs As String = ""
                    Dim PhoneNo As String = ""
                    Dim StateCd As String = ""

                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then
                            ' The charge amounts are read with implicit conversion from the
                            ' current BsTran row. GrossAmt later becomes the NET figure and the
                            ' amount in words.
                            GrossAmt = BsTran.Current("GrossAmt")
                            AddAmt = BsTran.Current("AddAmt")
                            LessAmt = BsTran.Current("LessAmt")
                            RoundOffAmt = BsTran.Current("RoundOffAmt")
                            ' T1 is printed as the customer in the second title row, and T11 as
                            ' the address in the third.
                            CompAddress = BsTran.Current("T1")
                            CrCompAddress = BsTran.Current("T11")
                            PhoneNo = BsItemLedger.Current("Phone").ToString
                            StateCd = BsItemLedger.Current("CrAcStateCode").ToString

                            ' Each label is the fixed word plus the trimmed description. A blank
                            ' description leaves the word followed by one space.
                            Add = "Add " & BsTran.Current("AddDescription").ToString.Trim
                            Less = "Less " & BsTran.Current("LessDescription").ToString.Trim
                            Adjustment = BsTran.Current("AdjDescription").ToString.Trim

                            Add = IIf(Add.Length > 0, Add, "Add")
                            Less = IIf(Less.Length > 0, Less, "Less")
                            ' Only the adjustment label has a real fallback: a blank
                            ' AdjDescription prints the word Adjustment.
                            Adjustment = IIf(Adjustment.Length > 0, Adjustment, "Adjustment")

                            AdjAmt = BsTran.Current("AdjAmt")
                            delBoy = BsItemLedger.Current("RouteName")
                            remarks = BsMaster.Current("journal_remarks")
                            ' A DBNull TCS amount is read as 0, so the TCS column in the summary
                            ' then shows zero.
                            If IsDBNull(BsTran.Current("TCSamount")) Then
                                TCSAmt = 0
                            Else
                                TCSAmt = BsTran.Current("TCSamount")
                            End If

                            ' This query takes the latest Receive or Journal entry for the same
                            ' credit account, ordered by journal date descending. The -100
                            ' argument is passed to openQuery as it stands.
                            Using dtReceive As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & CLng(BsMaster.Current("CrAccID")).ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                                If dtReceive.Rows.Count > 0 Then
                                    RcvDT = CDate(dtReceive.Rows.Item(0).Item("journal_dt").ToString)
                                    ' Val turns a non-numeric dr_amt text into 0, and a 0 amount
                                    ' suppresses the receipt sentence in the footer.
                                    RcvAmt = Val(dtReceive.Rows.Item(0).Item("dr_amt").ToString)
                                    RcvRemakrs = dtReceive.Rows.Item(0).Item("journal_remarks").ToString()
                                End If
                            End Using
                        End If
                    End If

                    Dim gstn As String = ""

                    ' The party GSTN is read outside the BsTran check, so it depends only on
                    ' BsItemLedger having a current row.
                    gstn = BsItemLedger.Current("CrAcGSTN").ToString
                    Dim titleCr2 As Reports.tDosTbl = .GetClone(tRowTemplate, "TITLE2", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    ' These single-argument clones become the two columns of the second title row.
                    Dim ColTitleCr21 As Reports.tDosTbl = .GetClone(tRowTemplate)
                    Dim ColTitleCr22 As Reports.tDosTbl = .GetClone(tRowTemplate)
                    With titleCr2
                        .Cols.Add(ColTitleCr21)
                        .Cols.Add(ColTitleCr22)
                        ' The first argument of SetColumnAttribs adds up to 95 in every row of
                        ' this bill: 45+50 here, and 95 across the twelve item columns. Changing
                        ' one width without another shifts the columns of that row.
                        .Cols(0).SetColumnAttribs(45, False, 1)
                        .Cols(1).SetColumnAttribs(50, False, 1)
                        .Cols(0).EscCode = eEscPrint.Bold
                        .Cols(1).EscCode = eEscPrint.Bold
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(1).Align = eHoriAlign.Right
                        ' The left side of the title block prints the seller's company details,
                        ' and the right side prints the buyer's details.
                        .Cols(0).Text = BusinessData.Options.Company.Name
                        .Cols(1).Text = "Customer: " & CompAddress & " [" & delBoy & "]"
                    End With

                    Dim titleCr3 As Reports.tDosTbl = .GetClone(tRowTemplate, "TITLE3", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    Dim ColTitleCr31 As Reports.tDosTbl = .GetClone(tRowTemplate)
                    Dim ColTitleCr32 As Reports.tDosTbl = .GetClone(tRowTemplate)
                    With titleCr3
                        .Cols.Add(ColTitleCr31)
                        .Cols.Add(ColTitleCr32)
                        .Cols(0).SetColumnAttribs(45, False, 1)
                        .Cols(1).SetColumnAttribs(50, False, 1)
                        .Cols(0).EscCode = eEscPrint.Normal
                        .Cols(1).EscCode = eEscPrint.Normal
                        .Cols(1).Align = eHoriAlign.Left
                        .Cols(0).Text = BusinessData.Options.Company.Address1
                        .Cols(1).Text = "Address : " & CrCompAddress
                    End With

                    ' Cloning titleCr3 brings its two columns and their attributes, so only the
                    ' texts need to change here.
                    Dim titleCr4 As Reports.tDosTbl = .GetClone(titleCr3, "TITLE4", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With titleCr4
                        .Cols(0).Text = BusinessData.Options.Company.Address2
                        ' The trimmed length picks the label: 15 characters prints GSTN, and 10
                        ' characters prints PAN. Any other length prints GSTN N/A instead of the
                        ' stored value, while a matched value is printed untrimmed.
                        If Len(gstn.ToString.Trim) = 15 Then
                            .Cols(1).Text = "GSTN : " & gstn
                        ElseIf Len(gstn.ToString.Trim) = 10 Then
                            .Cols(1).Text = "PAN : " & gstn
                        Else
                            .Cols(1).Text = "GSTN : " & "N/A"
                        End If
                    End With

                    ' titleCr5 and titleCr6 are also clones of titleCr3. They share its layout and
                    ' carry the seller TIN and DL against the buyer DL, phone and state code.
                    Dim titleCr5 As Reports.tDosTbl = .GetClone(titleCr3, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)

                    With titleCr5
                        .Cols(0).Text = BusinessData.Options.Company.tin
                        .Cols(1).Text = "DL : " & RegNo
                    End With

                    Dim titleCr6 As Reports.tDosTbl = .GetClone(titleCr3, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)

                    With titleCr6
                        .Cols(0).Text = "DL : " & BusinessData.Options.Company.dl_no
                        .Cols(1).Text = "Contact No- " & PhoneNo & " State- " & StateCd
                    End With

                    ' The six title rows are written in this order at the top of the first page.
                    .ToTable(titleCr)
                    .ToTable(titleCr2)
                    .ToTable(titleCr3)
                    .ToTable(titleCr4)
                    .ToTable(titleCr5)
                    .ToTable(titleCr6)

                    'COLUMNS
                    Dim itemCodeHead As String = "MFG"
                    ' These head strings are written into the header row now and then reused as
                    ' per-item scratch values inside the loop.
                    Dim batchHead As String = "Batch"
                    Dim expHead As String = "Exp"
                    Dim nmHead As String = "Description & Pack"
                    Dim qtyHead As String = "Qty"
                    Dim freeHead As String = "Fr."
                    Dim hsnHead As String = "HSN"
                    Dim mrpAllHead As String = "MRP"
                    Dim billRateHead As String = "Rate"
                    Dim discPercentHead As String = "DISC"
                    Dim taxPercentHead As String = "GST"
                    Dim netAmtHead As String = "Amount"

                    ' The same separator object is written above and below the column header.
                    Dim separatorTable2 As Reports.tDosTbl = .GetLine(0, eHoriAlign.Left)
                    ' The header row gets twelve columns, and later the same object is refilled
                    ' and written once for every item.
                    Dim tRowTotalsHeader As Reports.tDosTbl = .GetClone(tRowTemplate)
                    With tRowTotalsHeader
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
                        .Cols(3).SetColumnAttribs(23, False, 1)
                        ' The last eight columns hold the numeric item fields, and they are set
                        ' with True as the second argument where the text columns use False.
                        .Cols(4).SetColumnAttribs(7, True, 1)
                        .Cols(5).SetColumnAttribs(6, True, 1)
                        .Cols(6).SetColumnAttribs(5, True, 1)
                        .Cols(7).SetColumnAttribs(8, True, 1)
                        .Cols(8).SetColumnAttribs(8, True, 1)
                        .Cols(9).SetColumnAttribs(6, True, 1)
                        .Cols(10).SetColumnAttribs(4, True, 1)
                        .Cols(11).SetColumnAttribs(8, True, 1)

                        .Cols(0).Text = itemCodeHead
                        .Cols(1).Text = batchHead
                        .Cols(2).Text = expHead
                        .Cols(3).Text = nmHead
                        .Cols(4).Text = qtyHead
                        .Cols(5).Text = freeHead
                        .Cols(6).Text = hsnHead
                        .Cols(7).Text = mrpAllHead
                        .Cols(8).Text = billRateHead
                        .Cols(9).Text = discPercentHead
                        .Cols(10).Text = taxPercentHead
                        .Cols(11).Text = netAmtHead

                    End With

                    ' The header must be filled before these calls, since they place it in the
                    ' body between the separator lines.
                    .ToTable(separatorTable2)
                    .ToTable(tRowTotalsHeader)
                    .ToTable(separatorTable2)
                    'repeat line and columnhead on 2nd page
                    .ToRepeat(titleCr)
                    ' Only the first four title rows are repeated on later pages. The seller TIN,
                    ' DL and buyer contact rows appear on the first page only.
                    .ToRepeat(titleCr2)
                    .ToRepeat(titleCr3)
                    .ToRepeat(titleCr4)
                    .ToRepeat(separatorTable2)
                    .ToRepeat(tRowTotalsHeader)
                    .ToRepeat(separatorTable2)

                    ' The loop walks the underlying table's Rows directly. It visits every row in
                    ' table order, regardless of any filter or sort applied to the BindingSource.
                    For Each drTran As System.Data.DataRow In BsItemLedger.DataSource.Rows
                        ' A non-blank remark bolds the description and MRP columns. The Else
                        ' branch resets them to normal, because the row object is shared and bold
                        ' would otherwise carry over to later items.
                        If Len(drTran("remarks").ToString.Trim) > 0 Then
                            tRowTotalsHeader.Cols(3).EscCode = eEscPrint.Bold
                            tRowTotalsHeader.Cols(7).EscCode = eEscPrint.Bold
                        Else
                            tRowTotalsHeader.Cols(3).EscCode = eEscPrint.Normal
                            tRowTotalsHeader.Cols(7).EscCode = eEscPrint.Normal
                        End If
                        ' An MFG text longer than 4 characters is cut to its first 3, and one of 4
                        ' or fewer is printed whole. For example, ABCDEF prints ABC and ABCD stays
                        ' ABCD.
                        If Len(drTran("MFG").ToString) > 4 Then

                            itemCodeHead = drTran("MFG").ToString.Substring(0, 3)
                        Else
                            itemCodeHead = drTran("MFG").ToString
                        End If
                        ' Only the last 9 characters of the batch fit, so ABC1234567890 prints
                        ' 234567890.
                        batchHead = Microsoft.VisualBasic.Right(drTran("mybatch").ToString, 9)
                        ' An empty expiry prints blank; otherwise the date prints as a two-digit
                        ' month and a two-digit year.
                        If drTran("expdt").ToString <> "" Then
                            expHead = CDate(drTran("expdt")).ToString("MM/yy")
                        Else
                            expHead = ""
                        End If
                        ' Names are cut to 22 characters, which leaves at least one space in the
                        ' 23-wide description column.
                        If Len(drTran("nm").ToString) > 22 Then
                            nmHead = drTran("nm").ToString.Substring(0, 22)
                        Else
                            nmHead = drTran("nm").ToString
                        End If
                        qtyHead = .Tools.FormatDec(CDec(drTran("qty")), 1)
                        ' The Fr. column is blank unless the free quantity is above zero.
                        If drTran("freeqty") > 0 Then
                            freeHead = .Tools.FormatDec(CDec(drTran("freeqty")), 1)
                        Else
                            freeHead = ""
                        End If
                        ' An HSN text longer than 6 characters after trimming is cut to its first
                        ' 4, so 12345678 prints 1234. Shorter codes print as stored.
                        If Len(drTran("hsn").ToString.Trim) > 6 Then
                            hsnHead = drTran("hsn").ToString.Trim.Substring(0, 4)
                        Else
                            hsnHead = drTran("hsn").ToString
                        End If
                        mrpAllHead = .Tools.FormatDec(CDec(drTran("mrpall")), 2)
                        billRateHead = .Tools.FormatDec(CDec(drTran("billrate")), 2)
                        ' Trade and item discount percents are added together and shown as a
                        ' negative figure. For example, 5 and 2 print as -7.00.
                        discPercentHead = .Tools.FormatDec(CDec((drTran("tradediscpercent") + drTran("idiscPercent")) * -1), 2)
                        taxPercentHead = .Tools.FormatDec(CDec(drTran("taxpercent")), 0)
                        netAmtHead = .Tools.FormatDec(CDec(drTran("NetAmt")), 2)

                        With tRowTotalsHeader
                            .Cols(0).Text = itemCodeHead
                            .Cols(1).Text = batchHead
                            .Cols(2).Text = expHead
                            .Cols(3).Text = nmHead
                            .Cols(4).Text = qtyHead
                            .Cols(5).Text = freeHead
                            .Cols(6).Text = hsnHead
                            .Cols(7).Text = mrpAllHead
                            .Cols(8).Text = billRateHead
                            .Cols(9).Text = discPercentHead
                            .Cols(10).Text = taxPercentHead
                            .Cols(11).Text = netAmtHead
                        End With
                        ' This writes the row with the texts just set, before the next pass
                        ' overwrites them for the next item.
                        .ToTable(tRowTotalsHeader)
                    Next

                    ' From here on, rows go to the summary band instead of the table body,
                    ' starting with a rule line.
                    .ToSummaryBand(.GetLine(0, eHoriAlign.Left))
                    ' This row of nine columns carries the labels, and the next row carries the
                    ' values in the same widths beneath them.
                    Dim tRowTotalsSummary As Reports.tDosTbl = .GetNew
                    With tRowTotalsSummary
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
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
                        .Cols(5).SetColumnAttribs(10, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)
                        .Cols(7).SetColumnAttribs(15, True, 1)
                        .Cols(8).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = "TotalItem"
                        .Cols(1).Text = "Amount"
                        If Gst = False Then
                            .Cols(2).Text = "CGST"
                            .Cols(3).Text = "SGST"
                        Else
                            .Cols(2).Text = "IGST"
                            .Cols(3).Text = ""
                        End If

                        .Cols(4).Text = "MRP"
                        .Cols(5).Text = "Free"
                        .Cols(6).EscCode = eEscPrint.Bold
                        .Cols(6).Text = "TCS"
                        .Cols(7).Text = "Gross"
                        ' The only value in the label row is CrAmt less the total discount. For
                        ' example, 1000 less 50 prints 950.00.
                        .Cols(8).Text = .FormatDec(CrAmt - TotDiscount, 2)
                    End With
                    .ToSummaryBand(tRowTotalsSummary)

                    Dim tRowTotalsSummary1 As Reports.tDosTbl = .GetNew
                    With tRowTotalsSummary1
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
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
                        .Cols(5).SetColumnAttribs(10, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)
                        .Cols(7).SetColumnAttribs(15, True, 1)
                        .Cols(8).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = .FormatDec(totCount, 0)
                        .Cols(1).Text = .FormatDec(totAmount, 2)
                        If Gst = False Then
                            ' For the same state, tax is split evenly, so a total of 180 shows
                            ' 90.00 under both CGST and SGST.
                            .Cols(2).Text = .FormatDec(TotTaxAmt / 2, 2)
                            .Cols(3).Text = .FormatDec(TotTaxAmt / 2, 2)
                        Else
                            .Cols(2).Text = .FormatDec(TotTaxAmt, 2)
                            .Cols(3).Text = ""
                        End If

                        .Cols(4).Text = .FormatDec(totMRP, 2)
                        .Cols(5).Text = .FormatDec(totFree, 2)
                        .Cols(6).EscCode = eEscPrint.Bold
                        .Cols(6).Text = .FormatDec(TCSAmt, 2)
                        .Cols(7).Text = "Discount"
                        ' The discount is printed negated to match the sign used in the item DISC
                        ' column.
                        .Cols(8).Text = .FormatDec(TotDiscount * -1, 2)
                    End With
                    .ToSummaryBand(tRowTotalsSummary1)

                    ' This row shows the Add and Less charges with their labels and the full tax
                    ' total, whichever way it was split above.
                    Dim tRowTotalsSummary2 As Reports.tDosTbl = .GetNew
                    With tRowTotalsSummary2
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
                        .Cols(0).Text = Add
                        .Cols(1).Text = .FormatDec(AddAmt, 2)
                        .Cols(2).Text = Less
                        .Cols(3).Text = .FormatDec(LessAmt, 2)
                        If Gst = False Then
                            .Cols(4).Text = "GST"
                        Else
                            .Cols(4).Text = "IGST"
                        End If
                        .Cols(5).Text = .FormatDec(TotTaxAmt, 2)
                    End With
                    .ToSummaryBand(tRowTotalsSummary2)

                    Dim tRowTotalsSummary3 As Reports.tDosTbl = .GetNew
                    With tRowTotalsSummary3
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(17, True, 1)
                        .Cols(1).SetColumnAttribs(38, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(20, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)
                        ' There is no space between Print at and the time, and the time is the
                        ' time of printing, not the bill date.
                        .Cols(0).Text = "Print at" & TimeOfDay.ToShortTimeString
                        .Cols(1).Text = Adjustment
                        .Cols(2).Text = .FormatDec(AdjAmt, 2)
                        .Cols(3).Text = "Rounded"
                        .Cols(4).Text = .FormatDec(RoundOffAmt, 2)
                    End With
                    .ToSummaryBand(tRowTotalsSummary3)
                    .ToSummaryBand(.GetLine(0, eHoriAlign.Left))
                    'Net
                    Dim tRowNetSummary As Reports.tDosTbl = .GetNew
                    With tRowNetSummary
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(60, False, 1)
                        .Cols(1).SetColumnAttribs(25, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)
                        ' The NET figure and its words both come from GrossAmt in BsTran, so both
                        ' show zero when BsTran is missing or empty.
                        .Cols(0).Text = .NumSpell(Val(GrossAmt))
                        .Cols(1).Text = "NET"
                        .Cols(2).Text = .FormatDec(GrossAmt, 2)

                    End With
                    .ToSummaryBand(tRowNetSummary)

                    ' The NET row object is reused for the balance or remarks line. It is refilled
                    ' after its first ToSummaryBand call and written again below.
                    With tRowNetSummary
                        ' The printed ledger balance is the NetBalance from AccLedgerList for the
                        ' party's credit account, and it is shown only when the option is on.
                        If oOPTION1.PrintBalanceOnBill = True Then
                            Dim LastballedgerBalance As Decimal = 0
                            LastballedgerBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current("CrAccID")).ToString, eConnString.BussinessOrData)
                            If IsDBNull(LastballedgerBalance) Then
                            Else
                                If LastballedgerBalance <> 0 Then
                                    LastballedgerBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current("CrAccID")).ToString, eConnString.BussinessOrData)
                                Else
                                    LastballedgerBalance = 0
                                End If
                            End If

                            ' Closing line choices when balance printing is on: a zero balance
                            ' with remarks shows the remarks, a nonzero balance without remarks
                            ' shows the balance, and both together are joined with " :: ". With a
                            ' zero balance and no remarks, column 0 is cleared.
                            If LastballedgerBalance = 0 And Len(remarks) > 0 Then

                                .Cols(0).Text = remarks

                            ElseIf Len(remarks) = 0 And LastballedgerBalance <> 0 Then

                                .Cols(0).Text = "Last ledger Balance is " & .FormatDec(LastballedgerBalance, 2).ToString

                            ElseIf LastballedgerBalance <> 0 And Len(remarks) > 0 Then
                                .Cols(0).Text = "Last ledger Balance is " & .FormatDec(LastballedgerBalance, 2).ToString & " :: " & remarks
                            Else
                                .Cols(0).Text = ""
                            End If
                        Else
                            ' When balance printing is off, the line carries only the journal
                            ' remarks, or stays blank without them.
                            If Len(remarks) > 0 Then
                                .Cols(0).Text = remarks
                            Else
                                .Cols(0).Text = ""
                            End If
                        End If
                        ' Clearing the NET label and amount leaves this second line with only its
                        ' message on the left.
                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                    End With
                    .ToSummaryBand(tRowNetSummary)

                    Dim tRowNetSummary1 As Reports.tDosTbl = .GetNew
                    With tRowNetSummary1
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(60, True, 1)
                        .Cols(1).SetColumnAttribs(35, True, 1)
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = "Remarks: " & remarks
                        ' A non-empty billRemarks option takes priority over the receipt sentence.
                        ' Without it, a positive receipt amount adds the amount, the dd-MM-yyyy
                        ' date and the receipt remarks.
                        If Len(oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Soldalix EBA" & oOPTION1.billRemarks
                        Else
                            If RcvAmt > 0 Then
                                ' RcvAmt is written with its default decimal formatting here,
                                ' unlike the FormatDec figures elsewhere in the bill.
                                .Cols(0).Text = "Soldalix EBA: Last payment received Rs " & RcvAmt.ToString & "  Date : " & RcvDT.ToString("dd-MM-yyyy") & " " & RcvRemakrs
                            Else
                                .Cols(0).Text = "Soldalix EBA"
                            End If
                        End If
                        ' The right-hand column always closes with the seller company name.
                        .Cols(1).Text = "For " & HisabSys.BusinessData.Options.Company.Name
                    End With
                    .ToSummaryBand(tRowNetSummary1)

                    Dim tRowNetSummary5 As Reports.tDosTbl = .GetNew
                    ' A single blank two-column row is written twice below, adding two empty lines
                    ' to the summary band.
                    With tRowNetSummary5
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(55, True, 1)
                        .Cols(1).SetColumnAttribs(40, True, 1)
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                    End With
                    .ToSummaryBand(tRowNetSummary5)
                    .ToSummaryBand(tRowNetSummary5)
                    ' TableStop comes after every body, repeat and summary row has been queued.
                    .TableStop()

                End With

            Catch ex As Exception
                ' Errors are shown to the user and not rethrown, so callers cannot tell a failed
                ' bill from a printed one.
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub
    End Class
End Namespace
