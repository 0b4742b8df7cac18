' Lays out a credit-note printout for one journal entry with the HisabSys DosTable builder, at a
' 15-characters-per-inch pitch. Voucher number, date and debit amount come from the current
' BsMaster row, and the customer and adjustment figures from the current BsTran row. Item rows
' come from the table behind BsItemLedger, and item totals from SQL over itemtran. Header tables
' are printed once with ToTable and registered with ToRepeat, and a single grid table is refilled
' and printed for each item. Summary rows then go to the summary band, and TableStop closes the
' document. Any exception is shown through the shared error helper and is not passed to the
' caller.
Namespace HisabGST.oReports

    Partial Public Class DOS

        ''' <summary>
        ''' BsMaster and BsTran are read only at their Current position, and BsItemLedger is read at
        ''' its Current position for the GSTN but across all rows of its DataSource for the item
        ''' grid. journalGUID both names the DosTable and selects the itemtran rows that feed the
        ''' totals, so the grid and the totals agree only when BsItemLedger holds that same
        ''' journal's items. BillRef is printed as given on the rounding row.
        ''' </summary>
        Public Sub CrNote1(journalGUID As String, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource, BillRef As String)

            ' The Try wraps the whole build, so a failed cast on a DBNull column or a missing
            ' column ends the report part-way and goes to the Catch at the bottom.
            Try
                Dim RepoStatus As eRepoStatus = eRepoStatus.NA
                Dim PgSettings As New HisabSys.Reports.tPgSettings
                With PgSettings
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)
                    With .AutoPgNo
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = HisabSys.eAutoPgnoAlign.BottomRight
                    End With
                End With


                ' Column widths below are counted in characters at this pitch. Most rows add up to
                ' 95, for example the item grid's 7+4+19+4+6+10+5+8+8+5+5+5+9, and the
                ' company/memo title row adds up to 90.
                Dim PreviewDos = New HisabSys.Reports.DosTable(journalGUID.ToString, PgSettings, HisabSys.eDotPitch.CPI15)

                With PreviewDos
                    .ShowMarginBoundsInPreview = True

                    ' RowTemplate is the base that the header rows are cloned from. Clones made
                    ' without a text argument have their Text replaced before they are printed, so
                    ' "Row Template" itself never needs to appear.
                    Dim RowTemplate = .GetNew()
                    RowTemplate.Text = "Row Template"

                    ' The left alignment and normal print passed to the clone are overridden on
                    ' the next two lines, so the heading prints centred and bold.
                    Dim tblMemo = .GetClone(RowTemplate, "   CREDIT NOTE", HisabSys.eHoriAlign.Left, HisabSys.eEscPrint.Normal)
                    tblMemo.Align = HisabSys.eHoriAlign.Center
                    tblMemo.EscCode = HisabSys.eEscPrint.Bold

                    tblMemo.SkipFullCompress = True

                    ' These defaults stay in place when BsMaster is Nothing or empty, and the
                    ' title row then reads "Memo No:  Date:" with nothing after either label.
                    Dim vID = ""
                    Dim vDate As String = ""
                    Dim vDueDate As String = ""
                    Dim DaysUpTo As Integer = 0

                    ' bIGST is not changed anywhere in this method, so both summary rows take the
                    ' CGST/SGST branch rather than the IGST one.
                    Dim bIGST As Boolean = False

                    '------------------- Set Header Section---------------------
                    'Header   
                    'Start----
                    Dim DueAmt As Decimal = 0
                    ' N1 on the credit account is a day count added to the journal date to give
                    ' vDueDate. If no row comes back, or N1 is NULL, the day count is taken
                    ' as 0.
                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then DaysUpTo = CInt(Val(Convert.ToString(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString))))

                    ' DueAmt taken from dr_amt is printed in the summary's "Taxable" column. A
                    ' DBNull in dr_amt, voucher_id or journal_dt makes the cast throw and ends the
                    ' report in the Catch.
                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            DueAmt = CDec(BsMaster.Current("dr_amt"))
                            vID = CStr(BsMaster.Current("voucher_id"))
                            vDate = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))

                            vDueDate = .Tools.DateAny(DateAdd(DateInterval.Day, DaysUpTo, CDate(BsMaster.Current("journal_dt"))))

                        End If
                    End If


                    Dim invRefCredit As String = ""
                    Dim invDate As String = ""
                    Dim Gross As Decimal = 0, AdditionAmt As Decimal = 0, LessAmt As Decimal = 0, RoundOffAmt As Decimal = 0
                    Dim CustomerName As String = "", Address As String = ""
                    Dim itmCount As Integer = 0

                    Dim TotalMRP As Decimal = 0,
                        TotalTrade As Decimal = 0,
                        TotalED As Decimal = 0,
                        TotalFROM_FREE As Decimal = 0,
                        TotalITEMDISC As Decimal = 0,
                        TotalTRADEDISC As Decimal = 0,
                        TotalDISC As Decimal = 0,
                        TotalTax As Decimal = 0,
                        TotalAmount As Decimal = 0


                    ' A single aggregate gives the item count and the sums for this journal.
                    ' totTrade is billRate times qty, so rows of qty 2 at 50 and qty 1 at 30 give
                    ' 130. totFree values the free quantity at MRP.
                    Dim GrossQry As String = "SELECT COUNT(ItemID) as totCount,
                                        COALESCE(SUM(mrpall*totqty),0) as totMRP,
                                        COALESCE(SUM(NetAmt),0) as totAmount,
                                        COALESCE(SUM(billRate*qty),0) as totTrade,
                                        COALESCE(SUM(EDamt*qty),0) as totED,
                                        COALESCE(SUM(mrpall*freeqty),0) as totFree,
                                        COALESCE(SUM(TaxAmt),0) as totTax 
                                        FROM itemtran WHERE journalGUID=" & HisabSys.oLIB.Strings.ToSave(journalGUID)

                    ' An aggregate without GROUP BY always returns exactly one row, so this loop
                    ' reads once. With no item rows, COUNT gives 0 and every SUM is turned from
                    ' NULL into 0 by COALESCE.
                    Using sdr = HisabSys.DataMaster.oSQL.Run.Reader(GrossQry, HisabSys.eConnString.BussinessOrData)
                        ' Because the aggregate has no GROUP BY, the loop body runs once and sets
                        ' every total from that single row.
                        If sdr.HasRows Then
                            Do While sdr.Read
                                itmCount = CInt(sdr("totCount"))
                                TotalMRP = CDec(sdr("totMRP"))
                                TotalAmount = CDec(sdr("totAmount"))
                                TotalTrade = CDec(sdr("totTrade"))
                                TotalED = CDec(sdr("totED"))
                                TotalFROM_FREE = CDec(sdr("totFree"))
                                TotalTax = CDec(sdr("totTax"))
                            Loop
                        End If
                    End Using

                    ' Item discount is the percent applied to billRate less EDamt, per unit and
                    ' times qty. Ten percent on a rate of 50 with EDamt 0 and qty 2 gives
                    ' 10*50*2*0.01 = 10, and COALESCE turns an empty set into 0.
                    TotalITEMDISC = CDec(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT COALESCE(SUM(idiscPercent*(billRate-EDamt)*qty*0.01),0) FROM itemtran WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID)))
                    ' The trade discount uses the same formula with TradeDiscPercent, so both
                    ' discounts are taken from the same base and not one after the other.
                    TotalTRADEDISC = CDec(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT COALESCE(SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01),0) FROM itemtran WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID)))

                    TotalDISC = TotalITEMDISC + TotalTRADEDISC


                    ' "Add" and "Less" are the labels printed when BsTran is Nothing or has no
                    ' rows, since only the block below replaces them.
                    Dim tblAddDesc, tblLessDesc As String
                    tblAddDesc = "Add"
                    tblLessDesc = "Less"

                    Dim tblAdditionDesc As String = ""
                    Dim tblLessDescription As String = ""
                    Dim tblAdjDescription As String = ""
                    Dim tblAdjAmt As Decimal = 0

                    ' TermAddAmt starting at 0 means no earlier receipt was found. The remarks row
                    ' checks TermAddAmt > 0 before using TermAddRemarks, and TermAddDate is only
                    ' filled here and not printed.
                    Dim TermAddDate As Date = Now
                    Dim TermAddAmt As Decimal = 0
                    Dim TermAddRemarks As String = ""

                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then

                            ' Gross becomes the NET figure and the amount spelled out in words,
                            ' while the add, less and round-off amounts each get their own summary
                            ' row.
                            Gross = CDec(BsTran.Current("GrossAmt"))
                            AdditionAmt = CDec(BsTran.Current("AddAmt"))
                            LessAmt = CDec(BsTran.Current("LessAmt"))
                            RoundOffAmt = CDec(BsTran.Current("RoundOffAmt"))
                            CustomerName = CStr(BsTran.Current("T1"))
                            Address = CStr(BsTran.Current("T11"))

                            ' Each description is trimmed and then given its label, so "Freight"
                            ' prints as "Add Freight" in the summary.
                            tblAddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim()
                            tblLessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim()
                            tblAdjDescription = BsTran.Current("AdjDescription").ToString.Trim()


                            tblAddDesc = CStr(IIf(tblAddDesc.Length > 0, tblAddDesc, "Add"))
                            tblLessDesc = CStr(IIf(tblLessDesc.Length > 0, tblLessDesc, "Less"))
                            ' A blank adjustment description falls back to "Adjustment".
                            tblAdjDescription = CStr(IIf(tblAdjDescription.Length > 0, tblAdjDescription, "Adjustment"))

                            tblAdjAmt = CDec(BsTran.Current("AdjAmt"))

                            ' The current master voucher's remarks are kept for the remarks row of
                            ' the summary.
                            tblAdditionDesc = CStr(BsMaster.Current("journal_remarks"))

                            ' top(1) with journal_dt descending picks the most recent Receive or
                            ' Journal entry for the same credit account. If there is none, the
                            ' three Term values keep their defaults.
                            Using dtRemarks = HisabSys.DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                                If dtRemarks.Rows.Count > 0 Then
                                    ' journal_dt is converted to text and back to a date through
                                    ' CDate, so this relies on the current culture reading the
                                    ' text form it produced.
                                    TermAddDate = CDate(dtRemarks.Rows(0)("journal_dt").ToString)
                                    ' Val turns empty or non-numeric text into 0, so a NULL dr_amt
                                    ' counts the same as no earlier receipt.
                                    TermAddAmt = CDec(Val(dtRemarks.Rows(0)("dr_amt").ToString))
                                    TermAddRemarks = dtRemarks.Rows(0)("journal_remarks").ToString
                                End If
                            End Using


                        End If

                    End If


                    Dim CustomerGSTN As String = ""

                    ' The GSTN is taken from the current item-ledger row only, and is tested by
                    ' length on the GSTN/PAN row further down.
                    If BsItemLedger.Count > 0 Then CustomerGSTN = BsItemLedger.Current("CrAcGSTN").ToString

                    '-----------------TITLE2---------------------------------------------------------
                    '---------------------------------------------------------------------------
                    Dim BillTitle As HisabSys.Reports.tDosTbl
                    ' The first title row has two columns, widths 35 and 55, with the company name
                    ' on the left and the memo number and date on the right.
                    BillTitle = .GetClone(RowTemplate, "TITLE2", HisabSys.eHoriAlign.Left, HisabSys.eEscPrint.Normal)
                    Dim BillSubTitle1 As HisabSys.Reports.tDosTbl
                    BillSubTitle1 = .GetClone(RowTemplate)

                    Dim BillSubTitle2 As HisabSys.Reports.tDosTbl
                    BillSubTitle2 = .GetClone(RowTemplate)
                    With BillTitle
                        .Cols.Add(BillSubTitle1)
                        .Cols.Add(BillSubTitle2)
                        ' Only the width is given, and the other arguments are left at their
                        ' defaults.
                        .Cols(0).SetColumnAttribs(35, , )
                        .Cols(1).SetColumnAttribs(55, , )

                        .Cols(0).EscCode = HisabSys.eEscPrint.Normal
                        .Cols(1).EscCode = HisabSys.eEscPrint.Normal

                        .Cols(0).Align = HisabSys.eHoriAlign.Left
                        .Cols(1).Align = HisabSys.eHoriAlign.Left

                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Name
                        .Cols(1).Text = "Memo No: " & CStr(vID) & " Date:" & vDate

                    End With

                    '-----------------TITLE3---------------------------------------------------------
                    'TITLE2-------Name & Address
                    '---------------------------------------------------------------------------
                    Dim NameTitle As HisabSys.Reports.tDosTbl
                    ' The name/address rows use widths 45 and 50. The left column holds the
                    ' company's address lines and the right column holds the customer's.
                    NameTitle = .GetClone(RowTemplate, "TITLE3", HisabSys.eHoriAlign.Left, HisabSys.eEscPrint.Normal)

                    Dim NameSubTitle1 As HisabSys.Reports.tDosTbl
                    NameSubTitle1 = .GetClone(RowTemplate)

                    Dim NameSubTitle2 As HisabSys.Reports.tDosTbl
                    NameSubTitle2 = .GetClone(RowTemplate)
                    With NameTitle
                        .Cols.Add(NameSubTitle1)
                        .Cols.Add(NameSubTitle2)
                        'Name & Address
                        .Cols(0).SetColumnAttribs(45, , )
                        .Cols(1).SetColumnAttribs(50, , )

                        .Cols(0).EscCode = HisabSys.eEscPrint.Normal
                        .Cols(1).EscCode = HisabSys.eEscPrint.Normal

                        ' Only the right column's alignment is set here, so the left column keeps
                        ' whatever it had from the template.
                        .Cols(1).Align = HisabSys.eHoriAlign.Left

                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address1
                        .Cols(1).Text = "Customer: " & CustomerName
                    End With


                    Dim NameTitle2 As HisabSys.Reports.tDosTbl
                    ' No columns are added to NameTitle2, so it depends on the clone carrying
                    ' NameTitle's two columns and their widths, because Cols(0) and Cols(1) are
                    ' indexed at once.
                    NameTitle2 = .GetClone(NameTitle, "TITLE4", HisabSys.eHoriAlign.Left, HisabSys.eEscPrint.Normal)
                    With NameTitle2
                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address2
                        .Cols(1).Text = "Address : " & Address
                    End With


                    Dim NameTitle3 As HisabSys.Reports.tDosTbl
                    ' This row is cloned the same way and holds the company tin and DL number
                    ' beside the customer's tax id.
                    NameTitle3 = .GetClone(NameTitle, "TITLE5", HisabSys.eHoriAlign.Left, HisabSys.eEscPrint.Normal)
                    With NameTitle3
                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.tin & "  DL: " & HisabSys.BusinessData.Options.Company.dl_no


                        ' The trimmed length decides the label: 15 characters prints as GSTN, 10
                        ' as PAN, and anything else, an empty value included, prints "GSTN: N/A".
                        ' The untrimmed value is what gets printed.
                        If Len(CustomerGSTN.ToString.Trim) = 15 Then
                            .Cols(1).Text = "GSTN: " & CustomerGSTN
                        ElseIf Len(CustomerGSTN.ToString.Trim) = 10 Then
                            .Cols(1).Text = "PAN : " & CustomerGSTN
                        Else
                            .Cols(1).Text = "GSTN: N/A"
                        End If


                    End With


                    'Print TITLE's 

                    .ToTable(tblMemo)
                    ' The header rows print in this call order at the top of the first page.
                    .ToTable(BillTitle)
                    .ToTable(NameTitle)
                    .ToTable(NameTitle2)
                    .ToTable(NameTitle3)

                    '-----------------GridHeader-------------------------------
                    'Grid Header
                    '---------------------------------------------------------
                    Dim tblESQty As String,
                   tblFRQty As String,
                   tblNarration As String,
                   tblMFG As String,
                   tblExpiry As String,
                   tblBatch As String,
                   tblHSN As String,
                   tblMRP As String,
                   tblRate As String,
                   tblDisc As String,
                   tblCGST As String,
                   tblSGST As String,
                   tblAmount As String
                    tblESQty = "Qty"
                    tblFRQty = "Fr."
                    tblNarration = "Description & Pack"
                    tblMFG = "MFG"
                    tblExpiry = "Exp"
                    tblBatch = "Batch"
                    tblHSN = "HSN"
                    tblMRP = "MRP"
                    tblRate = "Rate"
                    tblDisc = "DISC"
                    tblCGST = "CGST"
                    tblSGST = "SGST"
                    tblAmount = "Amount"

                    ' tLine1 is one separator object that is printed above and below the column
                    ' headings.
                    Dim tLine1 = .GetLine()
                    ' tGridHeader holds the column headings first and is then reused as the row
                    ' for every item, its 13 column texts being replaced each time.
                    Dim tGridHeader = .GetClone(RowTemplate)

                    With tGridHeader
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
                        .Cols.Add(.GetNew())
                        ' The heading texts set below have to fit these widths, and the item loop
                        ' cuts MFG, name, batch and HSN to match them.
                        .Cols(0).SetColumnAttribs(7, False) 'Quantity 7
                        .Cols(1).SetColumnAttribs(4, False) 'From Com 4
                        .Cols(2).SetColumnAttribs(19, False) 'Narration 19
                        .Cols(3).SetColumnAttribs(4, False) 'MFG 4
                        .Cols(4).SetColumnAttribs(6, True) 'Expiry 6
                        .Cols(5).SetColumnAttribs(10, True) 'Batch 10
                        .Cols(6).SetColumnAttribs(5, True) 'HSN 5
                        .Cols(7).SetColumnAttribs(8, True) 'MRP 8
                        .Cols(8).SetColumnAttribs(8, True) 'Rate 8
                        .Cols(9).SetColumnAttribs(5, True) 'ITEM DISC 5
                        .Cols(10).SetColumnAttribs(5, True) 'tax% 5
                        .Cols(11).SetColumnAttribs(5, True) 'tax% 5
                        .Cols(12).SetColumnAttribs(9, True) 'Amount 9

                        .Cols(0).Text = tblESQty
                        .Cols(1).Text = tblFRQty
                        .Cols(2).Text = tblNarration
                        .Cols(3).Text = tblMFG
                        .Cols(4).Text = tblExpiry
                        .Cols(5).Text = tblBatch
                        .Cols(6).Text = tblHSN
                        .Cols(7).Text = tblMRP
                        .Cols(8).Text = tblRate
                        .Cols(9).Text = tblDisc
                        .Cols(10).Text = tblCGST
                        .Cols(11).Text = tblSGST
                        .Cols(12).Text = tblAmount

                    End With


                    '-----Print ITEMS-------------------------------------------
                    'ITEMS---------
                    '---------------
                    .ToTable(tLine1)
                    ' The headings are printed before the loop starts, and this order matters
                    ' because the loop writes item values into these same columns.
                    .ToTable(tGridHeader)
                    .ToTable(tLine1)

                    ' These rows are registered for repeating on later pages. NameTitle3, the
                    ' tin/GSTN row, is printed above but is not registered here.
                    .ToRepeat(tblMemo)
                    .ToRepeat(BillTitle)
                    .ToRepeat(NameTitle)
                    .ToRepeat(NameTitle2)
                    .ToRepeat(tLine1)
                    .ToRepeat(tGridHeader)
                    .ToRepeat(tLine1)


                    Dim RowNo As Integer = 0
                    ' Rows are read straight from the underlying table, so the binding source's
                    ' sort, filter and current position have no effect on which items print or in
                    ' what order. The DataSource is late-bound and must expose Rows.
                    For Each row As DataRow In BsItemLedger.DataSource.Rows
                        ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                        ' "ABC" and a gap stays before the next column.
                        If Len(row("MFG").ToString) > 3 Then
                            tblMFG = row("MFG").ToString.Substring(0, 3)
                        Else
                            tblMFG = row("MFG").ToString
                        End If
                        ' Only the last 9 characters of the batch are kept for the 10-wide column,
                        ' so "BATCH12345" prints as "ATCH12345".
                        tblBatch = Microsoft.VisualBasic.Right(row("mybatch").ToString, 9)

                        ' A DBNull expiry turns into an empty string and prints blank. Any other
                        ' expiry is shown as a two-digit month and a two-digit year.
                        If row("expdt").ToString <> "" Then
                            tblExpiry = CDate(row("expdt")).ToString("MM/yy")
                        Else
                            tblExpiry = ""
                        End If

                        ' Names are cut to 18 characters so they fit the 19-wide column with one
                        ' space to spare.
                        If Len(row("nm").ToString) > 18 Then
                            tblNarration = row("nm").ToString.Substring(0, 18)
                        Else
                            tblNarration = row("nm").ToString
                        End If

                        tblESQty = .Tools.FormatDec(CDec(row("qty")), 1)

                        ' A free quantity prints only when it is above zero, and otherwise the
                        ' column is left blank for that row.
                        If row("freeqty") > 0 Then
                            tblFRQty = .Tools.FormatDec(CDec(row("freeqty")), 1)
                        Else
                            tblFRQty = ""
                        End If

                        ' An HSN longer than 4 characters is cut to 4 for the 5-wide column, so
                        ' "30049099" prints as "3004".
                        If Len(row("hsn").ToString.Trim) > 4 Then
                            tblHSN = row("hsn").ToString.Substring(0, 4)
                        Else
                            tblHSN = row("hsn").ToString
                        End If

                        tblMRP = .Tools.FormatDec(CDec(row("mrpall")), 2)
                        tblRate = .Tools.FormatDec(CDec(row("billrate")), 2)
                        ' The two discount percents are added and the sign turned round, so 5 and
                        ' 2 print as -7 with one decimal.
                        tblDisc = .Tools.FormatDec(CDec((row("tradediscpercent") + row("idiscPercent")) * -1), 1)
                        ' The tax percent is split evenly between CGST and SGST, so 12 prints as 6
                        ' in each column.
                        tblCGST = .Tools.FormatDec(CDec(row("taxpercent") / 2), 1)
                        tblSGST = .Tools.FormatDec(CDec(row("taxpercent") / 2), 1)
                        tblAmount = .Tools.FormatDec(CDec(row("NetAmt")), 2)

                        With tGridHeader
                            .Cols(0).Text = tblESQty
                            .Cols(1).Text = tblFRQty
                            .Cols(2).Text = tblNarration
                            .Cols(3).Text = tblMFG
                            .Cols(4).Text = tblExpiry
                            .Cols(5).Text = tblBatch
                            .Cols(6).Text = tblHSN
                            .Cols(7).Text = tblMRP
                            .Cols(8).Text = tblRate
                            .Cols(9).Text = tblDisc
                            .Cols(10).Text = tblCGST
                            .Cols(11).Text = tblSGST
                            .Cols(12).Text = tblAmount

                        End With
                        ' Each item row is printed through the same tGridHeader object once its
                        ' texts have been filled.
                        .ToTable(tGridHeader)

                    Next


                    'Tax Bill-----------------------------------------------------------------------
                    Dim SummarLine = .GetLine()
                    ' The summary band opens with a separator line.
                    .ToSummaryBand(SummarLine)


                    ' tSumLine2 is printed twice: first as the labels row, with the total NetAmt
                    ' at the far right, and then refilled as the values row.
                    Dim tSumLine2 As HisabSys.Reports.tDosTbl
                    tSumLine2 = .GetNew()


                    With tSumLine2
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols(0).SetColumnAttribs(10, True)
                        .Cols(1).SetColumnAttribs(10, True)
                        .Cols(2).SetColumnAttribs(10, True)
                        .Cols(3).SetColumnAttribs(10, True)
                        .Cols(4).SetColumnAttribs(10, True)
                        .Cols(5).SetColumnAttribs(35, True)
                        .Cols(6).SetColumnAttribs(10, True)

                        .Cols(0).Text = "TotalItem"
                        .Cols(1).Text = "Taxable"
                        If bIGST = False Then
                            .Cols(2).Text = "CGST"
                            .Cols(3).Text = "SGST"
                            .Cols(4).Text = "GST"
                        Else
                            .Cols(2).Text = "IGST"
                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        End If
                        .Cols(5).Text = "Amount"
                        .Cols(6).Text = .FormatDec(TotalAmount, 2)
                    End With
                    ' The labels have to be sent before the values below overwrite the same
                    ' columns.
                    .ToSummaryBand(tSumLine2)

                    With tSumLine2
                        .Cols(0).Text = .FormatDec(itmCount, 0)
                        .Cols(1).Text = .FormatDec(DueAmt, 2)
                        If bIGST = False Then
                            ' When the total tax is 24, CGST and SGST print 12 each and GST prints
                            ' 24.
                            .Cols(2).Text = .FormatDec(TotalTax / 2, 2)
                            .Cols(3).Text = .FormatDec(TotalTax / 2, 2)
                            .Cols(4).Text = .FormatDec(TotalTax, 2)
                        Else
                            .Cols(2).Text = .FormatDec(TotalTax, 2)
                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        End If
                        ' The add description and amount share the values row, sitting under the
                        ' "Amount" total of the labels row.
                        .Cols(5).Text = tblAddDesc
                        .Cols(6).Text = .FormatDec(AdditionAmt, 2)
                    End With
                    .ToSummaryBand(tSumLine2)


                    ' Five blank columns (20+10+10+10+10) push the less description and amount
                    ' under the add entry above.
                    Dim tSumLine4 As HisabSys.Reports.tDosTbl
                    tSumLine4 = .GetNew()

                    With tSumLine4
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols(0).SetColumnAttribs(20, True)
                        .Cols(1).SetColumnAttribs(10, True)
                        .Cols(2).SetColumnAttribs(10, True)
                        .Cols(3).SetColumnAttribs(10, True)
                        .Cols(4).SetColumnAttribs(10, True)
                        .Cols(5).SetColumnAttribs(25, True)
                        .Cols(6).SetColumnAttribs(10, True)

                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                        .Cols(5).Text = tblLessDesc
                        .Cols(6).Text = .FormatDec(LessAmt, 2)
                    End With
                    .ToSummaryBand(tSumLine4)

                    ' BillRef fills the wide left column of the round-off row, and the rounding
                    ' amount sits in the same right-hand column as the other adjustments.
                    Dim tSumLine5 As HisabSys.Reports.tDosTbl
                    tSumLine5 = .GetNew()
                    With tSumLine5
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())

                        .Cols(0).SetColumnAttribs(40, True)
                        .Cols(1).SetColumnAttribs(10, True)
                        .Cols(2).SetColumnAttribs(10, True)
                        .Cols(3).SetColumnAttribs(25, True)
                        .Cols(4).SetColumnAttribs(10, True)

                        .Cols(0).Text = BillRef.ToString
                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                        .Cols(3).Text = "Rounded"
                        .Cols(4).Text = .FormatDec(RoundOffAmt, 2)
                    End With
                    .ToSummaryBand(tSumLine5)

                    Dim SummarLine2 = .GetLine()
                    .ToSummaryBand(SummarLine2)


                    ' Gross is spelled out in words on the left, after a conversion to a number by
                    ' Val, and printed again as the NET figure.
                    Dim tSumLine7 As HisabSys.Reports.tDosTbl
                    tSumLine7 = .GetNew()
                    With tSumLine7
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())
                        .Cols(0).SetColumnAttribs(58, False)
                        .Cols(1).SetColumnAttribs(27, True)
                        .Cols(2).SetColumnAttribs(10, True)

                        .Cols(0).Text = .NumSpell(Val(Gross))
                        .Cols(1).Text = "NET"
                        .Cols(2).Text = .FormatDec(Gross, 2)
                    End With
                    .ToSummaryBand(tSumLine7)

                    ' The same row is cleared and printed again, which adds one empty row below
                    ' NET.
                    With tSumLine7
                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                    End With
                    .ToSummaryBand(tSumLine7)


                    Dim tSumLine9 As HisabSys.Reports.tDosTbl
                    tSumLine9 = .GetNew()
                    With tSumLine9
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())

                        .Cols(0).SetColumnAttribs(60, True)
                        .Cols(1).SetColumnAttribs(35, True)

                        .Cols(0).Align = HisabSys.eHoriAlign.Left
                        .Cols(0).Text = "Remarks: " & tblAdditionDesc
                        ' A non-empty billRemarks option comes first, then the remarks of the
                        ' latest receipt when its amount is above zero, and otherwise the plain
                        ' label. Whichever branch runs, the text set just above is replaced.
                        If Len(oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks
                        Else
                            If TermAddAmt > 0 Then
                                .Cols(0).Text = "Hisab EBA: " & TermAddRemarks
                            Else
                                .Cols(0).Text = "Hisab EBA"
                            End If
                        End If



                        ' The right column carries the company name after "For".
                        .Cols(1).Text = "For " & HisabSys.BusinessData.Options.Company.Name
                    End With
                    .ToSummaryBand(tSumLine9)

                    ' tSumLine10 has only empty texts and is printed twice, which closes the
                    ' summary band with two blank rows.
                    Dim tSumLine10 As HisabSys.Reports.tDosTbl
                    tSumLine10 = .GetNew()
                    With tSumLine10
                        .Cols.Add(.GetNew())
                        .Cols.Add(.GetNew())

                        .Cols(0).SetColumnAttribs(55, True)
                        .Cols(1).SetColumnAttribs(40, True)

                        .Cols(0).Align = HisabSys.eHoriAlign.Left

                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                    End With
                    .ToSummaryBand(tSumLine10)

                    .ToSummaryBand(tSumLine10)

                    ' TableStop has to come after every ToTable, ToRepeat and ToSummaryBand call,
                    ' because it ends the document those calls built.
                    .TableStop()

                End With

            Catch ex As Exception
                ' The error is shown here and the method then returns normally, so the caller gets
                ' no sign that the report failed.
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

    End Class

End Namespace
