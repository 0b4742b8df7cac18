' Builds a fixed-width GST sale invoice for one journal entry and feeds it, row by row, into a
' DosTable. Header data comes from the current rows of the three binding sources. Item totals,
' discount sums, the due-date offset, the last receipt and the ledger balance come from separate
' SQL queries, keyed on the journal ID or the credit account ID. Each row is a tDosTbl cloned from
' one template and then sent to the table body with ToTable, to the repeated header with ToRepeat,
' or to the closing totals with ToSummaryBand. Every printed row splits its width into columns
' that sum to 95 characters, and the IGST flag switches the tax headings and the tax split in both
' the item header and the summary.
Imports HisabSys
Imports HisabSys.Reports
Imports HisabSys.DataMaster
Namespace HisabGST.oReports
Partial Public Class DOS
    ''' <summary>
    ''' BsMaster supplies the journal header row, BsTran the totals and address row, and
    ''' BsItemLedger both the customer fields on its Current row and the item rows in its
    ''' DataSource, which is read as a table. Any exception raised while building is passed to
    ''' ShowError and is not rethrown, so the caller gets no failure signal.
    ''' </summary>
    Public Sub SaleBill1(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)

        Try

            Dim RepoStatus As eRepoStatus = eRepoStatus.NA
            Dim Pg As New tPgSettings
            With Pg
                ' Automatic page numbering is switched off, so the prefix and alignment set below
                ' have no effect unless SwithOn is later set to true.
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 15, 15, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With

            ' The journal ID doubles as the table name, and printing is set to 12 characters per
            ' inch.
            Dim DOS As New DosTable(journalID.ToString, Pg, eDotPitch.CPI12, 0, 0)
            With DOS
                .ShowMarginBoundsInPreview = True

                ' clnText acts only as a template: every other row is cloned from it, and it is
                ' never passed to ToTable, ToRepeat or ToSummaryBand itself.
                Dim clnText As tDosTbl = .GetNew
                With clnText
                    .Text = "Row Template"
                End With
                ' The leading space in " TAX INVOICE" is printed as part of the text; the clone is
                ' then re-aligned to center and set in italics.
                Dim clnLogo As tDosTbl = .GetClone(clnText, " TAX INVOICE", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With clnLogo
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Italics
                    .SkipFullCompress = True
                End With
                Dim IGSTSale As Boolean = False

                Dim PacketAmt As Decimal = vbNullString
                Dim MemoNumber As String = vbNullString
                Dim BillDate As String = vbNullString
                Dim tcs As Decimal = vbNullString
                Dim DueDate As String = vbNullString
                Dim RetailerPhoneNo As String = vbNullString
                Dim LocalPlace As Integer = 0
                ' N1 of the customer's account is read as a day count for the due date. A null
                ' value becomes "" through Convert.ToString, Val turns that into 0, and the due
                ' date then equals the bill date. With N1 = 30, the due date prints 30 days after
                ' journal_dt.
                LocalPlace = CInt(Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current!CrAccID.ToString))))

                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        ' The Taxable figure in the summary is this header dr_amt, not a sum over
                        ' the item lines.
                        PacketAmt = BsMaster.Current!dr_amt
                        MemoNumber = BsMaster.Current!voucher_id
                        BillDate = .Tools.DateAny(BsMaster.Current!journal_dt)
                        DueDate = .Tools.DateAny(DateAdd(DateInterval.Day, LocalPlace, BsMaster.Current!journal_dt))
                        ' The customer phone number comes from the item ledger's Current row, not
                        ' from the journal header.
                        RetailerPhoneNo = BsItemLedger.Current!Phone.ToString
                    End If
                End If
                '----****ITEM***-----for Items
                Dim RetailerDLNO As String = vbNullString
                Dim RetailerGSTNO As String = vbNullString
                Dim GrossAmt As Decimal = vbNullString
                Dim AddAmt As Decimal = vbNullString
                Dim LessAmt As Decimal = vbNullString
                Dim roudOffAmt As Decimal = vbNullString
                Dim Addr1 As String = vbNullString
                Dim Addr2 As String = vbNullString
                Dim billCount As Integer = 0
                Dim ItemMRPTotal As Decimal = vbNullString
                Dim totTrade As Decimal = vbNullString
                Dim totED As Decimal = vbNullString
                Dim totFree As Decimal = vbNullString
                Dim totTextIDisc As Decimal = vbNullString
                Dim totTextTradeDisc As Decimal = vbNullString
                Dim totExpensDisc As Decimal = vbNullString
                Dim totGST As Decimal = vbNullString
                Dim ItemTot As Decimal = vbNullString

                ' The OtherState flag decides the tax layout: when true, one IGST figure replaces
                ' the CGST/SGST split in both the item header and the summary.
                IGSTSale = BsItemLedger.Current!OtherState  'bool(0/1)
                RetailerDLNO = BsItemLedger.Current!RegNo.ToString

                '**ItemTRAN********Aggregated******************************
                Dim sqlTot As String = "SELECT COUNT(ItemID) as totCount," &
                    "SUM(mrpall*totqty) as totMRP," &
                    "SUM(NetAmt) as totAmount," &
                    "SUM(billRate*qty) as totTrade," &
                    "SUM(EDamt*qty) as totED," &
                    "SUM(mrpall*freeqty) as totFree," &
                    "SUM(TaxAmt) as totTax" &
                    " FROM itemtran WHERE journalID = " & journalID.ToString

                ' An aggregate query without GROUP BY returns a single row, so the loop runs once
                ' and each variable holds that row's value.
                Using dr As SqlClient.SqlDataReader = oSQL.Run.Reader(sqlTot, eConnString.BussinessOrData)
                    If dr.HasRows Then
                        Do While dr.Read
                            billCount = CInt(dr("totCount"))  ' Items in bill
                            ItemMRPTotal = dr("totMRP")
                            ItemTot = dr("totAmount")
                            totTrade = dr("totTrade")
                            totED = dr("totED")
                            totFree = dr("totFree")
                            totGST = dr("totTax")  'GstTotal=cgst+sgst
                        Loop
                    End If
                End Using

                ' Item discount is charged on the rate net of EDamt. For billRate 110, EDamt 10,
                ' qty 5 and idiscPercent 2, the line gives 2 × 100 × 5 × 0.01 = 10. The
                ' trade-discount query below uses the same base, and their sum is printed negated
                ' in the summary's Discount cell.
                totTextIDisc = CDec(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                totTextTradeDisc = CDec(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                totExpensDisc = totTextIDisc + totTextTradeDisc
                'TaxCalObjs
                Dim EXPsAdd As String = "Add"
                Dim EXPsLess As String = "Less"
                Dim AdjDesc As String = ""
                Dim route As String = ""
                Dim remaks As String = ""
                Dim AdjAmt As Decimal = 0
                ' These defaults stand when no earlier receipt is found; a lastRecvAmtdr of 0
                ' keeps the last-payment text off the bill.
                Dim lastRecvDate As Date = Now
                Dim lastRecvAmtdr As Decimal = 0
                Dim lastRecvDateRemaks As String = ""
                '----****TAX***-----for taxes Add/less
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        GrossAmt = BsTran.Current!GrossAmt
                        AddAmt = BsTran.Current!AddAmt
                        LessAmt = BsTran.Current!LessAmt
                        roudOffAmt = BsTran.Current!RoundOffAmt
                        Addr1 = BsTran.Current!T1
                        Addr2 = BsTran.Current!T11
                        ' A null TCS amount is taken as zero and prints as "TCS: 0.00".
                        If IsDBNull(BsTran.Current!TCSamount) Then
                            tcs = 0
                        Else
                            tcs = CDec(BsTran.Current!TCSamount)
                        End If

                        EXPsAdd = "Add " & BsTran.Current!AddDescription.ToString.Trim
                        EXPsLess = "Less " & BsTran.Current!LessDescription.ToString.Trim
                        AdjDesc = BsTran.Current!AdjDescription.ToString.Trim
                        EXPsAdd = IIf(EXPsAdd.Length > 0, EXPsAdd, "Add")
                        EXPsLess = IIf(EXPsLess.Length > 0, EXPsLess, "Less")
                        ' An empty adjustment description falls back to "Adjustment" as the
                        ' summary label.
                        AdjDesc = IIf(AdjDesc.Length > 0, AdjDesc, "Adjustment")
                        AdjAmt = BsTran.Current!AdjAmt
                        route = BsItemLedger.Current!RouteName
                        remaks = BsMaster.Current!journal_remarks
                        ' Fetches the latest Receive or Journal entry for the same credit account,
                        ' ordered by journal_dt. Only the first row is read, and with no rows the
                        ' defaults above stay in place.
                        Using dtrecv As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current!CrAccID.ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dtrecv.Rows.Count > 0 Then
                                lastRecvDate = CDate(dtrecv.Rows(0)("journal_dt").ToString)
                                lastRecvAmtdr = Val(dtrecv.Rows(0)("dr_amt").ToString)
                                lastRecvDateRemaks = dtrecv.Rows(0)("journal_remarks").ToString
                            End If
                        End Using
                    End If
                End If
                Dim panGSTN As String = ""

                ' The trimmed length of CrAcGSTN chooses its label in the TITLE5 row below.
                panGSTN = BsItemLedger.Current!CrAcGSTN.ToString
                '----****T1*Title***-----for TITLES!!!!
                Dim clnTitle1 As tDosTbl = .GetClone(clnText, "TITLE2", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                Dim cln1 As tDosTbl = .GetClone(clnText)
                Dim cln2 As tDosTbl = .GetClone(clnText)
                With clnTitle1
                    .Cols.Add(cln1)
                    .Cols.Add(cln2)
                    ' Widths 35 and 60 total 95, the same total as every other row on this bill,
                    ' so column edges line up across the header, the items and the summary.
                    .Cols(0).SetColumnAttribs(35, False, 1)
                    .Cols(1).SetColumnAttribs(60, False, 1)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Right
                    .Cols(0).Text = BusinessData.Options.Company.Name
                    ' The due date is printed in brackets right after the bill date in the
                    ' top-right cell.
                    .Cols(1).Text = "Memo No: " & MemoNumber & " Date:" & BillDate & " [Due:" & DueDate & "]"
                End With
                '----****T1*Title**2 Address**---for Address!!!!
                Dim clnTitle11 As tDosTbl = .GetClone(clnText, "TITLE3", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                Dim cln11 As tDosTbl = .GetClone(clnText)
                Dim cln21 As tDosTbl = .GetClone(clnText)
                With clnTitle11
                    .Cols.Add(cln11)
                    .Cols.Add(cln21)
                    .Cols(0).SetColumnAttribs(45, False, 1)
                    .Cols(1).SetColumnAttribs(50, False, 1)
                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    ' The route name is shown in brackets after the customer name.
                    .Cols(1).Text = "Customer: " & Addr1 & " [" & route & "]"
                End With
                ' Each clone keeps the 45/50 two-column layout of the address row and replaces
                ' only the two texts.
                Dim clnTitle12 As tDosTbl = .GetClone(clnTitle11, "TITLE4", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With clnTitle12
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " & Addr2
                End With
                Dim clnTitle13 As tDosTbl = .GetClone(clnTitle11, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With clnTitle13
                    .Cols(0).Text = BusinessData.Options.Company.tin
                    ' A 15-character value prints as GSTN and a 10-character value as PAN. Any
                    ' other length, including empty, prints "N/A" with the contact number. The
                    ' length test uses the trimmed value, but the printed value is not trimmed.
                    If Len(panGSTN.ToString.Trim) = 15 Then
                        .Cols(1).Text = "GSTN : " & panGSTN & ": PH No- " & RetailerPhoneNo
                    ElseIf Len(panGSTN.ToString.Trim) = 10 Then
                        .Cols(1).Text = "PAN : " & panGSTN & ": PH No- " & RetailerPhoneNo
                    Else
                        .Cols(1).Text = "GSTN : N/A: Contact No- " & RetailerPhoneNo
                    End If
                End With
                Dim clnTitle14 As tDosTbl = .GetClone(clnTitle11, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With clnTitle14
                    ' The company's DL number goes on the left and the customer's RegNo on the
                    ' right.
                    .Cols(0).Text = "DL : " & BusinessData.Options.Company.dl_no
                    .Cols(1).Text = "DL : " & RetailerDLNO
                End With
                '----****HEADER***-----for Lines!!!!
                .ToTable(clnLogo)
                .ToTable(clnTitle1)
                .ToTable(clnTitle11)
                .ToTable(clnTitle12)
                .ToTable(clnTitle13)
                .ToTable(clnTitle14)

                '----****Items-----for Items

                Dim strMFG As String = "MFG"
                Dim strBatch As String = "Batch"
                Dim strExp As String = "Exp"
                Dim strDesc As String = "Description & Pack"
                Dim strQty As String = "Qty"
                Dim strFree As String = "Fr."
                Dim strHSN As String = "HSN"
                Dim strMRP As String = "MRP"
                Dim strRate As String = "Rate"
                Dim strDisc As String = "DISC"
                Dim strTaxPercent As String = "GST"
                Dim strAmount As String = "Amount"

                ' GetLine(0, ...) gives the rule line placed above and below the column header.
                Dim cln4 As tDosTbl = .GetLine(0, eHoriAlign.Left)
                Dim cln5 As tDosTbl = .GetClone(clnText)
                With cln5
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

                    ' The twelve widths sum to 95. Columns 4 to 11, from Qty to Amount, are set
                    ' with True and the text columns with False.
                    .Cols(0).SetColumnAttribs(4, False, 1)
                    .Cols(1).SetColumnAttribs(10, False, 1)
                    .Cols(2).SetColumnAttribs(6, False, 1)
                    .Cols(3).SetColumnAttribs(21, False, 1)
                    .Cols(4).SetColumnAttribs(7, True, 1)
                    .Cols(5).SetColumnAttribs(6, True, 1)
                    .Cols(6).SetColumnAttribs(7, True, 1)
                    .Cols(7).SetColumnAttribs(8, True, 1)
                    .Cols(8).SetColumnAttribs(8, True, 1)
                    .Cols(9).SetColumnAttribs(6, True, 1)
                    .Cols(10).SetColumnAttribs(4, True, 1)
                    .Cols(11).SetColumnAttribs(8, True, 1)

                    .Cols(0).Text = strMFG
                    .Cols(1).Text = strBatch
                    .Cols(2).Text = strExp
                    .Cols(3).Text = strDesc
                    .Cols(4).Text = strQty
                    .Cols(5).Text = strFree
                    .Cols(6).Text = strHSN
                    .Cols(7).Text = strMRP
                    .Cols(8).Text = strRate
                    .Cols(9).Text = strDisc
                    ' The heading in column 10 names the tax kind; each item row later fills that
                    ' column with the tax percent formatted to zero decimals.
                    If IGSTSale = False Then .Cols(10).Text = "GST" Else .Cols(10).Text = "IGST"
                    .Cols(11).Text = strAmount
                End With
                .ToTable(cln4)
                .ToTable(cln5)
                .ToTable(cln4)

                ' cln5 is registered here while it still holds the headings; the loop below reuses
                ' the same object for the item rows.
                .ToRepeat(clnLogo)
                .ToRepeat(clnTitle1)
                .ToRepeat(clnTitle11)
                .ToRepeat(clnTitle12)
                .ToRepeat(cln4)
                .ToRepeat(cln5)
                .ToRepeat(cln4)

                'table items details
                Dim kount As Integer = 0
                ' Iterates every row of the DataTable behind BsItemLedger, not just its Current
                ' row. cln5 is shared by all rows, so all twelve column texts are overwritten
                ' before each ToTable call.
                For Each dtRow As DataRow In BsItemLedger.DataSource.Rows

                    ' Items with remarks print their description and MRP in bold. The Else branch
                    ' resets both columns, so bold from one item does not carry into the next on
                    ' the shared cln5.
                    If Len(dtRow!remarks.ToString.Trim) > 0 Then cln5.Cols(3).EscCode = eEscPrint.Bold : cln5.Cols(7).EscCode = eEscPrint.Bold Else cln5.Cols(3).EscCode = eEscPrint.Normal : cln5.Cols(7).EscCode = eEscPrint.Normal
                    ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                    ' "ABC" and a gap stays before the next column.
                    If Len(dtRow!MFG.ToString) > 3 Then
                        strMFG = dtRow!MFG.ToString.Substring(0, 3)
                    Else : strMFG = dtRow!MFG.ToString
                    End If
                    ' Keeps the last 9 characters of the batch, so "BATCH12345X" prints as
                    ' "TCH12345X". Expiry prints as month/two-digit year, or empty when no date is
                    ' set.
                    strBatch = Microsoft.VisualBasic.Strings.Right(dtRow!mybatch.ToString, 9)
                    If dtRow!expdt.ToString <> "" Then strExp = CDate(dtRow!expdt).ToString("MM/yy") Else strExp = ""
                    ' Names longer than 20 characters are cut to their first 20 to fit the 21-wide
                    ' description column.
                    If Len(dtRow!nm.ToString) > 20 Then
                        strDesc = dtRow!nm.ToString.Substring(0, 20)
                    Else : strDesc = dtRow!nm.ToString
                    End If
                    strQty = .Tools.FormatDec(CDec(dtRow!qty), 1)
                    ' Free quantity is left blank when it is zero.
                    If dtRow!freeqty > 0 Then strFree = .Tools.FormatDec(CDec(dtRow!freeqty), 1) Else strFree = ""
                    If dtRow!hsn.ToString.Trim = "" Then
                        strHSN = ""
                    Else
                        strHSN = dtRow!hsn.ToString.Trim
                    End If
                    strMRP = .Tools.FormatDec(CDec(dtRow!mrpall), 2)
                    strRate = .Tools.FormatDec(CDec(dtRow!billrate), 2)
                    ' Both discount percents are added and shown negated: 2 and 3 percent print as
                    ' -5.00.
                    strDisc = .Tools.FormatDec(CDec((dtRow!tradediscpercent + dtRow!idiscPercent) * -1), 2)
                    strTaxPercent = .Tools.FormatDec(CDec(dtRow!taxpercent), 0)
                    strAmount = .Tools.FormatDec(CDec(dtRow!NetAmt), 2)

                    With cln5
                        .Cols(0).Text = strMFG
                        .Cols(1).Text = strBatch
                        .Cols(2).Text = strExp
                        .Cols(3).Text = strDesc
                        .Cols(4).Text = strQty
                        .Cols(5).Text = strFree
                        .Cols(6).Text = strHSN
                        .Cols(7).Text = strMRP
                        .Cols(8).Text = strRate
                        .Cols(9).Text = strDisc
                        .Cols(10).Text = strTaxPercent
                        .Cols(11).Text = strAmount
                    End With
                    .ToTable(cln5)
                Next
                '----****BILL DISCOUNT***-----for Items
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                ' toteXP goes to the summary twice. The first time it carries headings with the
                ' items' NetAmt total as Amount; it is then refilled with the count, the taxable
                ' value, the tax figures and the Add line.
                Dim toteXP As tDosTbl = .GetNew
                With toteXP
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
                    If IGSTSale = False Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                        .Cols(4).Text = "GST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = "Amount"
                    .Cols(6).Text = .FormatDec(ItemTot, 2)
                End With
                .ToSummaryBand(toteXP)

                With toteXP
                    .Cols(0).Text = .FormatDec(billCount, 0)
                    .Cols(1).Text = .FormatDec(PacketAmt, 2)
                    If IGSTSale = False Then
                        ' Local sales split totTax equally: a totGST of 180 prints CGST 90.00,
                        ' SGST 90.00 and GST 180.00. An IGST sale prints the whole 180.00 under
                        ' IGST and blanks the other two cells.
                        .Cols(2).Text = .FormatDec(totGST / 2, 2)
                        .Cols(3).Text = .FormatDec(totGST / 2, 2)
                        .Cols(4).Text = .FormatDec(totGST, 2)
                    Else
                        .Cols(2).Text = .FormatDec(totGST, 2)
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = EXPsAdd
                    .Cols(6).Text = .FormatDec(AddAmt, 2)
                End With
                .ToSummaryBand(toteXP)

                Dim toteXP1 As tDosTbl = .GetNew
                With toteXP1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(10, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(20, True, 1)
                    .Cols(3).SetColumnAttribs(10, True, 1)
                    .Cols(4).SetColumnAttribs(10, True, 1)
                    .Cols(5).SetColumnAttribs(25, True, 1)
                    .Cols(6).SetColumnAttribs(10, True, 1)
                    .Cols(0).Text = "Discount"
                    .Cols(1).Text = .FormatDec(totExpensDisc * -1, 2)
                    ' TCS and its label share one 20-wide cell. Free shows the MRP value of free
                    ' goods, not a quantity.
                    .Cols(2).Text = "TCS: " & .FormatDec(tcs, 2)
                    .Cols(3).Text = "Free"
                    .Cols(4).Text = .FormatDec(totFree, 2)
                    .Cols(5).Text = EXPsLess
                    .Cols(6).Text = .FormatDec(LessAmt, 2)
                End With
                .ToSummaryBand(toteXP1)

                Dim toteXP11 As tDosTbl = .GetNew
                With toteXP11
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    ' The adjustment description gets 50 characters, and the round-off amount
                    ' follows the "Rounded" label.
                    .Cols(0).SetColumnAttribs(50, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(25, True, 1)
                    .Cols(3).SetColumnAttribs(10, True, 1)

                    .Cols(0).Text = AdjDesc
                    .Cols(1).Text = .FormatDec(AdjAmt, 2)
                    .Cols(2).Text = "Rounded"
                    .Cols(3).Text = .FormatDec(roudOffAmt, 2)
                End With
                .ToSummaryBand(toteXP11)

                '----****NET***-----net amount
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                Dim Rupese As tDosTbl = .GetNew
                With Rupese
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(63, False, 1)
                    .Cols(1).SetColumnAttribs(22, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)

                    ' The first column holds NumSpell of the net figure. The amount printed as NET
                    ' is GrossAmt from BsTran.
                    .Cols(0).Text = .NumSpell(Val(GrossAmt))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(GrossAmt, 2)
                End With
                .ToSummaryBand(Rupese)

                ' Rupese is reused for a second row: the NET label and amount are blanked, and
                ' column 0 carries the remarks, the account's NetBalance, or both.
                With Rupese
                    Dim LastLedgerBal1 As Decimal
                    ' With PrintBalanceOnBill on, a zero balance with remarks prints only the
                    ' remarks. A nonzero balance prints "Last ledger Balance is", followed by " ::
                    ' " and the remarks when there are any. With neither, the cell is empty. With
                    ' the option off, only the remarks appear.
                    If oOPTION1.PrintBalanceOnBill Then
                        LastLedgerBal1 = vbNullString
                        LastLedgerBal1 = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current!CrAccID.ToString, eConnString.BussinessOrData)
                        If IsDBNull(LastLedgerBal1) Then GoTo gt
                        If LastLedgerBal1 <> 0 Then
                            LastLedgerBal1 = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current!CrAccID.ToString, eConnString.BussinessOrData)
                        Else : LastLedgerBal1 = 0
                        End If
gt:
                        If LastLedgerBal1 = 0 And Len(remaks) > 0 Then
                            .Cols(0).Text = remaks
                        ElseIf (Len(remaks) = 0 And Not LastLedgerBal1 = 0) Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(LastLedgerBal1, 2).ToString
                        ElseIf (Not LastLedgerBal1 = 0 And Len(remaks) > 0) Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(LastLedgerBal1, 2).ToString & " :: " & remaks
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        If Len(remaks) > 0 Then .Cols(0).Text = remaks Else .Cols(0).Text = ""
                    End If
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With
                .ToSummaryBand(Rupese)
                Dim remmark As tDosTbl = .GetNew
                With remmark
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(60, True, 1)
                    .Cols(1).SetColumnAttribs(35, True, 1)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & remaks
                    ' A non-empty billRemarks option is appended directly after "Hisab EBA" with
                    ' no separator. Otherwise, a positive last receipt adds its amount, its date
                    ' in dd-MM-yyyy form and its remarks.
                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks
                    Else
                        If lastRecvAmtdr > 0 Then
                            .Cols(0).Text = "Hisab EBA: Last payment received Rs " & lastRecvAmtdr.ToString & "  Date : " & lastRecvDate.ToString("dd-MM-yyyy") & " " & lastRecvDateRemaks
                        Else
                            .Cols(0).Text = "Hisab EBA"

                        End If
                    End If
                    ' The right column signs off with the company name.
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(remmark)
                Dim moreInfo As tDosTbl = .GetNew
                With moreInfo
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(55, True, 1)
                    .Cols(1).SetColumnAttribs(40, True, 1)
                    .Cols(0).Align = eHoriAlign.Left

                    .Cols(0).Text = ""

                    .Cols(1).Text = ""
                End With
                ' The empty moreInfo row is added twice, leaving two blank rows at the foot before
                ' TableStop.
                .ToSummaryBand(moreInfo)
                .ToSummaryBand(moreInfo)
                .TableStop()
            End With

        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
End Class
End Namespace
