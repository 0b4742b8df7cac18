' Builds the dot-matrix sale bill for one journal as a 12-characters-per-inch DosTable, made of a
' title block, a repeated item header, one row per item and a summary band of totals, balance and
' remarks. Header data comes from the current rows of BsMaster (memo number, date, amount,
' remarks), BsTran (bill totals, customer name and address) and BsItemLedger (RegNo, OtherState,
' RouteName, CrAcGSTN, Phone). Item rows come from every row of BsItemLedger's data table. Item
' totals, discount sums, the latest receipt and the ledger balance are read by SQL using journalID
' and the master's CrAccID. Rows are added in print order through ToTable, ToRepeat and
' ToSummaryBand, and TableStop is called after the last row.
Imports HisabSys
Imports System.Windows.Forms
Imports HisabSys.Reports
Imports System.Drawing.Printing
Imports DevExpress.XtraReports.UI
Imports HisabSys.InsUpdel
Imports HisabSys.DataMaster
Imports HisabSys.BusinessData
Imports HisabSys.BusinessData.Options
Imports System.Data.SqlClient
Namespace HisabGST.oReports
Partial Public Class DOS
    ''' <summary>
    ''' Every row built below is 95 character columns wide, because each set of SetColumnAttribs
    ''' widths adds to 95. For example, 35+60 for the company and memo row, and
    ''' 4+10+6+21+7+6+7+8+8+6+4+8 for the item row, so a new column must take its width from a
    ''' neighbour.
    ''' </summary>
    Public Sub SaleBill12(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
        Try
            Dim oRepoStatus As eRepoStatus = eRepoStatus.NA
            Dim PgSettings As New tPgSettings
            With PgSettings
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 15.0, 15.0, 20)
                With .AutoPgNo
                    ' Prefix and alignment are set, but SwithOn = False keeps the automatic page
                    ' number from printing.
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.topRight
                End With
            End With
            ' journalID is passed as a string as the table's first argument, and eDotPitch.CPI12
            ' selects 12 characters per inch, so 95 columns need about 7.9 inches of line.
            Dim DO_Bill As New Reports.DosTable(journalID.ToString, PgSettings, eDotPitch.CPI12, 0, 0)
            With DO_Bill
                .ShowMarginBoundsInPreview = True
                ' thdr is a template row that is never passed to ToTable or ToRepeat itself; every
                ' title and header row is obtained from it through GetClone.
                Dim thdr As Reports.tDosTbl = .GetNew
                thdr.Text = "Row Template"

                ' The centred, bold TAX INVOICE row is the first row of the table and the first of
                ' the rows passed to ToRepeat.
                Dim thdr0 As Reports.tDosTbl = .GetClone(thdr, " TAX INVOICE")
                With thdr0
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Bold
                    .SkipFullCompress = True
                End With

                ' isCash is filled later from the ledger's OtherState flag. When True, it switches
                ' the captions to IGST and prints the tax total unsplit.
                Dim isCash As Boolean = False
                Dim OrgBillAmt As Decimal = 0
                Dim oldMemoNo As String = ""
                Dim oldMemoDate As String = ""

                Dim TCSAmt As Decimal = 0
                Dim memoDueDate As String = ""
                Dim memoCreditNote As String = ""
                Dim MenoDueDays As Integer = 0
                ' N1 of the credit account's accDetails row is the number of days added to
                ' journal_dt for the due date. Convert.ToString and Val turn an empty or null
                ' result into 0, so the due date then equals the memo date, while N1 = 15 puts it
                ' 15 days later.
                MenoDueDays = Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & CLng(BsMaster.Current.Item("CrAccID")).ToString()))) '-----Billing after no of days.
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        ' Amount, memo number and date come from the master's current row. An
                        ' empty BsMaster leaves them as zero and empty strings.
                        OrgBillAmt = BsMaster.Current.Item("dr_amt")
                        oldMemoNo = BsMaster.Current.Item("voucher_id")
                        oldMemoDate = .Tools.DateAny(BsMaster.Current.Item("journal_dt"))
                        memoDueDate = .Tools.DateAny(DateAdd(DateInterval.Day, MenoDueDays, BsMaster.Current.Item("journal_dt")))
                        ' Phone of the ledger row is printed after the GSTN or PAN in the TITLE5
                        ' row.
                        memoCreditNote = BsItemLedger.Current.Item("Phone").ToString()

                    End If
                End If

                Dim CrAcRegNo As String = ""
                Dim BillSupPrintName As String = ""

                Dim AmtCash As Decimal = 0
                Dim AmtCash2 As Decimal = 0
                Dim AmtDisc As Decimal = 0
                Dim AmtNet As Decimal = 0
                Dim suppName As String = ""
                Dim suppAddress As String = ""

                Dim totPacks As Integer = 0

                Dim totMRP As Decimal = 0
                Dim totTrade As Decimal = 0
                Dim ToTED As Decimal = 0
                Dim totFree As Decimal = 0
                Dim totSchDisc As Decimal = 0
                Dim totTradeDisc As Decimal = 0
                Dim totDisc As Decimal = 0
                Dim totTax As Decimal = 0
                Dim totAmount As Decimal = 0

                ' OtherState decides the tax layout for both the item caption row and the totals
                ' rows.
                isCash = BsItemLedger.Current.Item("OtherState")
                CrAcRegNo = BsItemLedger.Current.Item("RegNo").ToString()

                ' One aggregate row over all itemtran lines of this journal supplies these totals.
                ' totCount becomes the TotalItem figure, totAmount the summary Amount and totTax
                ' the tax split. totFree values free quantity at MRP, so 2 free at MRP 50 adds
                ' 100.
                Dim query As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString()
                Using reader_i As SqlDataReader = oSQL.Run.Reader(query, eConnString.BussinessOrData)
                    If reader_i.HasRows Then
                        While reader_i.Read
                            totPacks = reader_i("totCount")
                            totMRP = reader_i("totMRP")
                            totAmount = reader_i("totAmount")
                            totTrade = reader_i("totTrade")
                            ToTED = reader_i("totED")
                            totFree = reader_i("totFree")
                            totTax = reader_i("totTax")
                        End While
                    End If
                End Using
                ' Scheme discount per line is idiscPercent of (billRate − EDamt) times qty. For
                ' example, 5% with billRate 110, EDamt 10 and qty 2 gives 5 × 100 × 2 × 0.01 = 10.
                totSchDisc = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString())
                ' Trade discount uses the same base with TradeDiscPercent. The two sums make
                ' totDisc, which is printed negated in the Discount row.
                totTradeDisc = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString())
                totDisc = totSchDisc + totTradeDisc

                ' These defaults stand when BsTran is Nothing or has no rows.
                Dim totAddText As String = "Add"
                Dim totLessText As String = "Less"
                Dim totAdjText As String = ""
                Dim Route As String = ""
                Dim Remarks As String = ""

                Dim AdjAmt As Decimal = 0
                ' payDate keeps Now and lastPaymentAmt stays 0 unless a past receipt is found.
                ' Only a positive amount is printed in the remarks row.
                Dim payDate As Date = Now
                Dim lastPaymentAmt As Decimal = 0
                Dim lastPayRemarks As String = ""
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        ' GrossAmt feeds both the NET figure and its spelling in words. AddAmt,
                        ' LessAmt and RoundOffAmt fill the Add, Less and Rounded cells.
                        AmtCash = BsTran.Current.Item("GrossAmt")
                        AmtCash2 = BsTran.Current.Item("AddAmt")
                        AmtDisc = BsTran.Current.Item("LessAmt")
                        AmtNet = BsTran.Current.Item("RoundOffAmt")
                        suppName = BsTran.Current.Item("T1")
                        suppAddress = BsTran.Current.Item("T11")
                        ' A null TCSamount prints as 0 in the Discount row.
                        If IsDBNull(BsTran.Current.Item("TCSamount")) Then
                            TCSAmt = 0
                        Else
                            TCSAmt = BsTran.Current.Item("TCSamount")
                        End If

                        ' Each label keeps its fixed word and appends the trimmed description, so
                        ' AddDescription "Freight" gives "Add Freight". A blank AdjDescription
                        ' falls back to "Adjustment".
                        totAddText = "Add " & BsTran.Current.Item("AddDescription").ToString().Trim()
                        totLessText = "Less " & BsTran.Current.Item("LessDescription").ToString().Trim()
                        totAdjText = BsTran.Current.Item("AdjDescription").ToString().Trim()
                        totAddText = IIf(totAddText.Length > 0, totAddText, "Add")
                        totLessText = IIf(totLessText.Length > 0, totLessText, "Less")
                        totAdjText = IIf(totAdjText.Length > 0, totAdjText, "Adjustment")

                        ' AdjAmt prints beside the adjustment label, and Route is shown in
                        ' brackets after the customer name in TITLE3.
                        AdjAmt = BsTran.Current.Item("AdjAmt")
                        Route = BsItemLedger.Current.Item("RouteName")
                        Remarks = BsMaster.Current.Item("journal_remarks")

                        ' Reads the latest journal on the same credit account entered from the
                        ' Receive or Journal screens, newest journal_dt first. Its date, dr_amt
                        ' and remarks feed the last-payment text of the remarks row.
                        Using dt As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & CLng(BsMaster.Current.Item("CrAccID")).ToString() & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dt.Rows.Count > 0 Then
                                payDate = CDate(dt.Rows(0).Item("journal_dt").ToString())
                                lastPaymentAmt = Val(dt.Rows(0).Item("dr_amt").ToString())
                                lastPayRemarks = dt.Rows(0).Item("journal_remarks").ToString()
                            End If
                        End Using
                    End If
                End If

                Dim CrAcGSTN As String = ""

                ' The trimmed length of CrAcGSTN chooses its label in the TITLE5 row.
                CrAcGSTN = BsItemLedger.Current.Item("CrAcGSTN").ToString()

                '----------TITLE2 --------
                Dim thdr2 As tDosTbl = .GetClone(thdr, "TITLE2")
                Dim thdr2a As tDosTbl = .GetClone(thdr)
                Dim thdr2b As tDosTbl = .GetClone(thdr)
                With thdr2
                    .Cols.Add(thdr2a)
                    .Cols.Add(thdr2b)

                    ' 35 + 60 = 95 columns, with the company name at the left and the memo number,
                    ' date and due date right-aligned.
                    .Cols(0).SetColumnAttribs(35)
                    .Cols(1).SetColumnAttribs(60)

                    .Cols(0).EscCode = eEscPrint.Italics
                    .Cols(1).EscCode = eEscPrint.Italics

                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Right
                    .Cols(0).Text = Company.Name
                    .Cols(1).Text = "Memo No: " & oldMemoNo & " Date:" & oldMemoDate & " [Due:" & memoDueDate & "]"
                End With

                '----------TITLE3--------
                Dim thdr3 As tDosTbl = .GetClone(thdr, "TITLE3")
                Dim thdr3a As tDosTbl = .GetClone(thdr)
                Dim thdr3b As tDosTbl = .GetClone(thdr)
                With thdr3
                    .Cols.Add(thdr3a)
                    .Cols.Add(thdr3b)

                    ' 45 + 50 columns. TITLE4, TITLE5 and the DL row are cloned from thdr3 and
                    ' only have their two column texts replaced.
                    .Cols(0).SetColumnAttribs(45)
                    .Cols(1).SetColumnAttribs(50)

                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal

                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = Company.Address1
                    .Cols(1).Text = "Customer: " & suppName & " [" & Route & "]"
                End With

                '----------TITLE4 --------
                Dim thdr4 As tDosTbl = .GetClone(thdr3, "TITLE4")
                With thdr4
                    .Cols(0).Text = Company.Address2
                    .Cols(1).Text = "Address : " & suppAddress
                End With

                '----------TITLE5 --------
                Dim thdr5 As tDosTbl = .GetClone(thdr3, "TITLE5")
                With thdr5
                    .Cols(0).Text = Company.tin
                    ' A trimmed length of 15 prints the value as GSTN and a length of 10 as PAN,
                    ' the standard lengths of a GSTIN and a PAN. Any other length, including
                    ' empty, prints N/A with the phone as contact number.
                    If Len(CrAcGSTN.ToString.Trim) = 15 Then
                        .Cols(1).Text = "GSTN : " & CrAcGSTN & ": PH No- " & memoCreditNote
                    ElseIf Len(CrAcGSTN.ToString.Trim) = 10 Then
                        .Cols(1).Text = "PAN : " & CrAcGSTN & ": PH No- " & memoCreditNote
                    Else
                        .Cols(1).Text = "GSTN : " & "N/A" & ": Contact No- " & memoCreditNote
                    End If
                End With

                '----------TITLE6 --------
                Dim thdr6 As tDosTbl = .GetClone(thdr3, "TITLE5")
                With thdr6
                    .Cols(0).Text = "DL : " & Company.dl_no
                    ' The company's DL number sits beside the customer's RegNo from the ledger
                    ' row.
                    .Cols(1).Text = "DL : " & CrAcRegNo
                End With

                'oopsie start of Mfg,Batch,Exp
                .ToTable(thdr0)
                .ToTable(thdr2)
                .ToTable(thdr3)
                .ToTable(thdr4)
                .ToTable(thdr5)
                .ToTable(thdr6)

                ' These variables first hold the column captions and are then reused for each
                ' item's formatted values.
                Dim mfg, batch, expiry, Description, qty, Free, hsn, mrp, rate, dd_cd, gst, Amount As String
                mfg = "MFG" : batch = "Batch" : expiry = "Exp" : Description = "Description & Pack" : qty = "Qty" : Free = "Fr." : hsn = "HSN" : mrp = "MRP" : rate = "Rate" : dd_cd = "DISC" : gst = "GST" : Amount = "Amount"
                ' thdrHead1 is a separator line placed above and below the caption row, both in
                ' the table and in the repeated rows.
                Dim thdrHead1 As tDosTbl = .GetLine

                Dim thdrHead As tDosTbl = .GetClone(thdr)
                With thdrHead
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
                    ' Widths are MFG 4, Batch 10, Exp 6 and Description 21, then eight columns
                    ' from Qty to Amount set with the second argument True, for a total of 95.
                    .Cols(0).SetColumnAttribs(4)
                    .Cols(1).SetColumnAttribs(10)
                    .Cols(2).SetColumnAttribs(6)
                    .Cols(3).SetColumnAttribs(21)
                    .Cols(4).SetColumnAttribs(7, True)
                    .Cols(5).SetColumnAttribs(6, True)
                    .Cols(6).SetColumnAttribs(7, True)
                    .Cols(7).SetColumnAttribs(8, True)
                    .Cols(8).SetColumnAttribs(8, True)
                    .Cols(9).SetColumnAttribs(6, True)
                    .Cols(10).SetColumnAttribs(4, True)
                    .Cols(11).SetColumnAttribs(8, True)

                    .Cols(0).Text = mfg
                    .Cols(1).Text = batch
                    .Cols(2).Text = expiry
                    .Cols(3).Text = Description
                    .Cols(4).Text = qty
                    .Cols(5).Text = Free
                    .Cols(6).Text = hsn
                    .Cols(7).Text = mrp
                    .Cols(8).Text = rate
                    .Cols(9).Text = dd_cd
                    ' The tax column caption follows OtherState, while the item rows show
                    ' taxpercent either way.
                    If isCash = False Then
                        .Cols(10).Text = "GST"
                    Else
                        .Cols(10).Text = "IGST"
                    End If
                    .Cols(11).Text = Amount

                End With

                .ToTable(thdrHead1)
                .ToTable(thdrHead)
                .ToTable(thdrHead1)

                ' Rows are passed to ToRepeat in the same order as they were passed to ToTable.
                .ToRepeat(thdr0)
                .ToRepeat(thdr2)
                .ToRepeat(thdr3)
                .ToRepeat(thdr4)

                .ToRepeat(thdrHead1)
                .ToRepeat(thdrHead)
                .ToRepeat(thdrHead1)

                Dim r_cnt As Integer = 0
                ' --- show Item Tran ---
                For Each item As DataRow In BsItemLedger.DataSource.Rows
                    ' Italics mark items that carry remarks. The Normal branch is needed because
                    ' thdrHead is the same object for every item, so an earlier item's italics
                    ' would otherwise stay set.
                    If Len(item("remarks").ToString.Trim()) > 0 Then
                        thdrHead.Cols(3).EscCode = eEscPrint.Italics
                        thdrHead.Cols(7).EscCode = eEscPrint.Italics
                    Else
                        thdrHead.Cols(3).EscCode = eEscPrint.Normal
                        thdrHead.Cols(7).EscCode = eEscPrint.Normal
                    End If

                    ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                    ' "ABC" and a gap stays before the next column.
                    If Len(item("MFG").ToString) > 3 Then
                        mfg = item("MFG").ToString.Substring(0, 3)
                    Else
                        mfg = item("MFG").ToString
                    End If

                    ' Right keeps the last 9 characters of mybatch, so "AB12345678X" prints as
                    ' "12345678X". Shorter values pass unchanged.
                    batch = Microsoft.VisualBasic.Right((item("mybatch").ToString), 9)

                    ' A null expdt turns into an empty string here and leaves the column blank.
                    ' Otherwise only month and two-digit year are printed.
                    If item("expdt").ToString() <> "" Then
                        expiry = CDate(item("expdt")).ToString("MM/yy")
                    Else
                        expiry = ""
                    End If
                    ' Names over 20 characters are cut to 20, leaving at least one space in the
                    ' 21-wide column.
                    If Len(item("nm").ToString) > 20 Then
                        Description = item("nm").ToString.Substring(0, 20)
                    Else
                        Description = item("nm").ToString
                    End If

                    qty = .Tools.FormatDec(item("qty"), 1)
                    ' The Free column stays blank unless freeqty is positive.
                    If item("freeqty") > 0 Then
                        Free = .Tools.FormatDec(item("freeqty"), 1)
                    Else
                        Free = ""
                    End If
                    If item("hsn").ToString.Trim() = "" Then
                        hsn = ""
                    Else
                        hsn = item("hsn").ToString.Trim()
                    End If

                    mrp = .Tools.FormatDec(item("mrpall"), 2)
                    rate = .Tools.FormatDec(item("billrate"), 2)

                    ' Both discount percentages are added and negated, so trade 2 and item 3 print
                    ' as −5 with two decimals.
                    dd_cd = .Tools.FormatDec((item("tradediscpercent") + item("idiscPercent")) * -1, 2)
                    ' The GST percent prints with no decimals.
                    gst = .Tools.FormatDec(item("taxpercent"), 0)
                    Amount = .Tools.FormatDec(item("NetAmt"), 2)

                    With thdrHead
                        .Cols(0).Text = mfg
                        .Cols(1).Text = batch
                        .Cols(2).Text = expiry
                        .Cols(3).Text = Description
                        .Cols(4).Text = qty
                        .Cols(5).Text = Free
                        .Cols(6).Text = hsn
                        .Cols(7).Text = mrp
                        .Cols(8).Text = rate
                        .Cols(9).Text = dd_cd
                        .Cols(10).Text = gst
                        .Cols(11).Text = Amount
                    End With

                    .ToTable(thdrHead)

                Next 'item

                ' The summary band opens with a separator line, and every row after the item loop
                ' goes to ToSummaryBand.
                .ToSummaryBand(.GetLine())


                'Total item end 
                Dim tblTotalBillAmount As tDosTbl = .GetNew
                With tblTotalBillAmount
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
                    If isCash = False Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                        .Cols(4).Text = "GST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = "Amount"
                    .Cols(6).Text = .FormatDec(totAmount, 2)
                End With
                .ToSummaryBand(tblTotalBillAmount)
                With tblTotalBillAmount
                    .Cols(0).Text = .FormatDec(totPacks, 0)
                    ' Taxable shows the journal's dr_amt from BsMaster, not a sum from itemtran.
                    .Cols(1).Text = .FormatDec(OrgBillAmt, 2)
                    If isCash = False Then

                        ' Intra-state tax is split evenly, so totTax 180 prints as CGST 90.00,
                        ' SGST 90.00 and GST 180.00. With OtherState set, the whole 180.00 goes
                        ' under IGST and the other two cells are blank.
                        .Cols(2).Text = .FormatDec(totTax / 2, 2)
                        .Cols(3).Text = .FormatDec(totTax / 2, 2)
                        .Cols(4).Text = .FormatDec(totTax, 2)
                    Else
                        .Cols(2).Text = .FormatDec(totTax, 2)
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If

                    .Cols(5).Text = totAddText
                    .Cols(6).Text = .FormatDec(AmtCash2, 2)

                End With
                'TotalAmt_End

                'discount_start
                .ToSummaryBand(tblTotalBillAmount)

                ' The discount row is 10+10+20+10+10+25+10 = 95 wide, with TCS given the 20-wide
                ' middle column.
                Dim tblTotalBillAmount1 As tDosTbl = .GetNew
                With tblTotalBillAmount1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(10, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(20, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(5).SetColumnAttribs(25, True)
                    .Cols(6).SetColumnAttribs(10, True)
                    .Cols(0).Text = "Discount"
                    ' totDisc is printed negated, with the same sign as the per-item DISC column.
                    .Cols(1).Text = .FormatDec(totDisc * -1, 2)
                    .Cols(2).Text = "TCS: " & .FormatDec(TCSAmt, 2)
                    .Cols(3).Text = "Free"
                    ' totFree is the MRP value of free goods, not a quantity.
                    .Cols(4).Text = .FormatDec(totFree, 2)
                    .Cols(5).Text = totLessText
                    .Cols(6).Text = .FormatDec(AmtDisc, 2)
                End With
                'discount_End
                .ToSummaryBand(tblTotalBillAmount1)

                ' The adjustment and rounded total row is 50+10+25+10 = 95 wide, and totAdjText
                ' sits in the 50-wide column.
                Dim tblTotalBillAmount2 As tDosTbl = .GetNew
                With tblTotalBillAmount2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(50, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(25, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(0).Text = totAdjText
                    .Cols(1).Text = .FormatDec(AdjAmt, 2)
                    .Cols(2).Text = "Rounded"
                    .Cols(3).Text = .FormatDec(AmtNet, 2)
                End With
                .ToSummaryBand(tblTotalBillAmount2)

                .ToSummaryBand(.GetLine)
                'Total Bill Amount

                '---------------lastpayment msg------
                Dim tblLastPayMsg As tDosTbl = .GetNew
                With tblLastPayMsg
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(63)
                    .Cols(1).SetColumnAttribs(22, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    ' NumSpell receives the gross amount passed through Val, and the words fill
                    ' the 63-wide column.
                    .Cols(0).Text = .NumSpell(Val(AmtCash))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(AmtCash, 2)

                End With
                .ToSummaryBand(tblLastPayMsg)
                With tblLastPayMsg
                    ' With PrintBalanceOnBill set, NetBalance of the credit account from
                    ' AccLedgerList is read and combined with journal_remarks. A balance of 1500
                    ' with remarks "Urgent" gives the balance formatted to two decimals, then " ::
                    ' Urgent".
                    If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
                        Dim LedgerBalance As Decimal = 0
                        LedgerBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current.Item("CrAccID")).ToString, eConnString.BussinessOrData)
                        If IsDBNull(LedgerBalance) Then
                        Else
                            If LedgerBalance <> 0 Then
                                LedgerBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current.Item("CrAccID")).ToString, eConnString.BussinessOrData)
                            Else
                                LedgerBalance = 0
                            End If
                        End If
                        ' When the balance is zero and Remarks is empty, column 0 is cleared so
                        ' the amount in words from the NET row is not printed a second time.
                        If LedgerBalance = 0 And Len(Remarks) > 0 Then
                            .Cols(0).Text = Remarks
                        ElseIf Len(Remarks) = 0 And LedgerBalance <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(LedgerBalance, 2).ToString
                        ElseIf LedgerBalance <> 0 And Len(Remarks) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(LedgerBalance, 2).ToString & " :: " & Remarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        ' Without the option, only the journal remarks appear, or an empty line.
                        If Len(Remarks) > 0 Then
                            .Cols(0).Text = Remarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    End If
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With
                .ToSummaryBand(tblLastPayMsg)

                ''---------------Remarks------
                Dim tblRemarksMsg As tDosTbl = .GetNew
                ' Column 0 text is chosen by priority: the billRemarks option first, then, when
                ' its amount is positive, the last receipt's amount, dd-MM-yyyy date and remarks,
                ' and otherwise the plain prefix. Column 1 carries the signature line for the
                ' company.
                With tblRemarksMsg
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(60, True)
                    .Cols(1).SetColumnAttribs(35, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & Remarks
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & ModuleMain1.oOPTION1.billRemarks
                    Else
                        If lastPaymentAmt > 0 Then
                            .Cols(0).Text = "Hisab EBA: Last payment received Rs " & lastPaymentAmt.ToString & "  Date : " & payDate.ToString("dd-MM-yyyy") & " " & lastPayRemarks
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If
                    .Cols(1).Text = "For " & Company.Name
                End With
                .ToSummaryBand(tblRemarksMsg)

                ' A blank two-column row (55+40) is sent twice, adding two empty lines at the end
                ' of the summary.
                Dim tblshpMsg As tDosTbl = .GetNew
                With tblshpMsg
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(55, True)
                    .Cols(1).SetColumnAttribs(40, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(tblshpMsg)

                .ToSummaryBand(tblshpMsg)

                '--------Table end----------

                .TableStop()
            End With

        Catch ex As Exception
            ' An exception while reading data or building rows is passed to ShowError. The rows
            ' after it, and the TableStop call, are then skipped.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
End Class
End Namespace
