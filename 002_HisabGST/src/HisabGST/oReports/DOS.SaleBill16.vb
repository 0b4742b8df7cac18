' Renders one sale journal as a text-mode tax invoice in a DosTable, as the SaleBill16 routine of
' the DOS class. It reads header values from the current rows of three BindingSources and runs
' extra queries against itemtran, journal, accDetails and AccLedgerList, keyed by the journal ID
' or the credit account. It then feeds tDosTbl rows to the table in a fixed order: heading and
' party rows through ToTable, the rows to reprint through ToRepeat, one detail row per item, the
' totals through ToSummaryBand, and finally TableStop. The OtherState field of the item ledger row
' chooses between a CGST/SGST layout and a single IGST layout in the caption and totals. Any
' exception is caught and handed to the shared error display instead of reaching the caller.
Imports HisabSys, HisabSys.Reports
Imports System.Data.SqlClient

Namespace HisabGST.oReports
Partial Public Class DOS

#Region "     TABLES"
    'TABLES
    Sub SaleBill16(ByVal journalID As Integer, ByVal BsMaster As BindingSource, _
                                 ByVal BsTran As BindingSource, _
                                 ByVal BsItemLedger As BindingSource)
        ' All building happens inside this Try. A failed query, a missing column or a bad cast
        ' stops the work and ends in ShowError, so TableStop is not reached and nothing is
        ' rethrown.
        Try


            Dim rStatus As eRepoStatus = eRepoStatus.NA
            ' Page setup uses the HisabBill paper and four margins. It has to be complete here
            ' because it is passed to the DosTable constructor below.
            Dim params As New tPgSettings
            With params
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    ' Automatic page numbers are switched off. The prefix and bottom-right
                    ' alignment take effect only if SwithOn is set to True.
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With

            ' The journal ID text and a 15 CPI pitch are given to the constructor. Every row added
            ' later goes through this one oTable object.
            Dim oTable As New DosTable(journalID.ToString, params, _
                                       eDotPitch.CPI15, 0, 0)
            With oTable
                .ShowMarginBoundsInPreview = True
                Dim InSameState As Boolean = False, totDebit As Decimal = 0,
                     sQuotation As String = "", sMemoDate As String = "", _
                     shortDueDays As String = ""
                Dim LockDays As Integer = 0
                ' Reads N1 of the credit account's accDetails row through Val, so an empty or
                ' non-numeric value gives 0. For example, '15' gives 15.
                LockDays = Val(Convert.ToString(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))
                ' When BsMaster is empty, the master values keep their defaults of 0 and empty
                ' strings.
                If Not BsMaster Is Nothing AndAlso BsMaster.Count > 0 Then
                    totDebit = BsMaster.Current("dr_amt")
                    sQuotation = BsMaster.Current("voucher_id")
                    sMemoDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    ' Moves journal_dt forward by LockDays days, so N1 of 15 gives the date 15
                    ' days after the journal. The result is formatted through DateAny.
                    shortDueDays = .Tools.DateAny(DateAdd(DateInterval.Day, LockDays, CDate(BsMaster.Current("journal_dt"))))
                End If
                ' rowTemplate is the empty row that later rows are cloned from. Its Text is only a
                ' label for the template itself.
                Dim rowTemplate As tDosTbl = .GetNew
                rowTemplate.Text = "Row Template"
                ' Builds the title row. With a voucher_id of S-12 the text begins 'Memo No:S-12
                ' TAX INVOICE Date:' followed by the formatted journal date. The left alignment
                ' given to GetClone is replaced by centred bold just after.
                Dim tbl0 As tDosTbl = .GetClone(rowTemplate, _
                                 "Memo No:" & sQuotation & " TAX INVOICE" & " Date:" & sMemoDate, _
                                 eHoriAlign.Left, _
                                 eEscPrint.Normal, eStrngCase.Upper, 0)
                With tbl0
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Bold
                    .SkipFullCompress = True
                End With
                Dim sDL As String = "", sGSTN As String = "",
                    GrossAmt As Decimal = 0, AddAmt As Decimal = 0,
                    LessAmt As Decimal = 0, RndOff As Decimal = 0, _
                    tcsAmt As Decimal = 0
                Dim sCusName As String = "", sCusAdd As String = ""
                Dim itemCount As Integer = 0, totMRP As Decimal = 0, _
                        totTrade As Decimal = 0, totEDisc As Decimal = 0,
                        totFree As Decimal = 0, IDD As Decimal = 0, trdDisc As Decimal = 0,
                        totDisc As Decimal = 0, totTax As Decimal = 0, totAmount As Decimal = 0
                ' OtherState drives the tax layout everywhere below. False gives a GST caption and
                ' splits the tax total into CGST and SGST; True gives IGST with the whole total in
                ' one cell.
                InSameState = BsItemLedger.Current("OtherState")
                sDL = BsItemLedger.Current("RegNo").ToString
                ' Fetches one aggregate row over the journal's itemtran lines: line count, MRP
                ' value of the total quantity, net amount, billed value, EDamt total, MRP value of
                ' the free quantity, and tax.
                Dim sQuery As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                Using reader As SqlDataReader = HisabSys.DataMaster.oSQL.Run.Reader(sQuery, eConnString.BussinessOrData)
                    If reader.HasRows Then
                        ' COUNT and SUM without GROUP BY return a single row, so this loop runs
                        ' once and just copies the totals.
                        While reader.Read
                            itemCount = reader("totCount")
                            totMRP = reader("totMRP")
                            totAmount = reader("totAmount")
                            totTrade = reader("totTrade")
                            totEDisc = reader("totED")
                            totFree = reader("totFree")
                            totTax = reader("totTax")
                        End While
                    End If
                End Using
                ' Computes the item discount as the percent of (billRate - EDamt) per unit times
                ' qty. With idiscPercent 5, billRate 100, EDamt 10 and qty 2, the line gives 5 *
                ' 90 * 2 * 0.01 = 9.
                IDD = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                ' Computes the trade discount the same way from TradeDiscPercent. Both sums go
                ' into totDisc, which the summary prints as a negative figure.
                trdDisc = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totDisc = IDD + trdDisc
                Dim sAdd As String = "Add", sLess As String = "Less",
                     sAdjDesc As String = "", routName As String = "",
                     audit As String = "", AdjAmt As Decimal = 0,
                     lastDt As Date = Now, LastAmt As Decimal = 0, lastremarks As String = "",
                     sCusPh As String = "", sStateCode As String = ""
                ' Transaction amounts, customer texts, TCS and the last-payment lookup are filled
                ' only when BsTran has a current row. Otherwise the defaults above are printed,
                ' including LastAmt 0.
                If Not BsTran Is Nothing AndAlso BsTran.Count > 0 Then
                    GrossAmt = BsTran.Current("GrossAmt")
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    RndOff = BsTran.Current("RoundOffAmt")
                    sCusName = BsTran.Current("T1")
                    sCusAdd = BsTran.Current("T11")
                    sCusPh = BsItemLedger.Current("Phone").ToString
                    sStateCode = BsItemLedger.Current("CrAcStateCode").ToString
                    sAdd = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    sLess = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    sAdjDesc = BsTran.Current("AdjDescription").ToString.Trim
                    sAdd = IIf(sAdd.Length > 0, sAdd, "Add")
                    sLess = IIf(sLess.Length > 0, sLess, "Less")
                    ' An empty AdjDescription falls back to the word Adjustment in the summary
                    ' row.
                    sAdjDesc = IIf(sAdjDesc.Length > 0, sAdjDesc, "Adjustment")
                    AdjAmt = BsTran.Current("AdjAmt")
                    routName = BsItemLedger.Current("RouteName")
                    ' audit holds the journal remarks. The net line and the footer both print it.
                    audit = BsMaster.Current("journal_remarks")
                    ' TCSamount may be NULL in the row. It then counts as 0 instead of going
                    ' through CDec.
                    If IsDBNull(BsTran.Current("TCSamount")) Then
                        tcsAmt = 0
                    Else
                        tcsAmt = CDec(BsTran.Current("TCSamount"))
                    End If

                    ' Looks up the newest Receive or Journal entry for the same credit account,
                    ' with TOP(1) and a descending journal_dt keeping one row. Its date, dr_amt
                    ' and remarks feed the last-payment text in the footer.
                    Using lastDtbl As DataTable = HisabSys.DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & _
                                                                            BsMaster.Current("CrAccID").ToString & _
                                                                            " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        ' When no such entry exists, lastDt stays Now and LastAmt stays 0, and the
                        ' footer then leaves out the last-payment text.
                        If lastDtbl.Rows.Count > 0 Then
                            lastDt = lastDtbl.Rows(0)("journal_dt").ToString
                            LastAmt = Val(lastDtbl.Rows(0)("dr_amt").ToString)
                            lastremarks = lastDtbl.Rows(0)("journal_remarks").ToString
                        End If
                    End Using
                End If
                Dim cusGstno As String = ""
                cusGstno = BsItemLedger.Current("CrAcGSTN").ToString

                'ROW 1 COMPANY
                Dim tbl1 As tDosTbl = .GetClone(rowTemplate, _
                              "TITLE2", eHoriAlign.Left, _
                              eEscPrint.Normal, eStrngCase.Upper, 0)
                Dim tbl11 As tDosTbl = .GetClone(rowTemplate)
                Dim tbl12 As tDosTbl = .GetClone(rowTemplate)
                ' Builds the first party row: company name on the left and customer with route in
                ' brackets on the right, both bold. The sizes 45 and 50 add up to 95, the same
                ' total as every summary row.
                With tbl1
                    .Cols.Add(tbl11)
                    .Cols.Add(tbl12)
                    .Cols(0).SetColumnAttribs(45, False, 1)
                    .Cols(1).SetColumnAttribs(50, False, 1)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Right
                    .Cols(0).Text = BusinessData.Options.Company.Name
                    .Cols(1).Text = "Customer: " & sCusName & " [" & routName & "]"
                End With

                '2
                Dim tbl2 As tDosTbl = .GetClone(rowTemplate, _
                           "TITLE3", eHoriAlign.Left, _
                            eEscPrint.Normal, eStrngCase.Upper, 0)
                Dim tbl21 As tDosTbl = .GetClone(rowTemplate)
                Dim tbl22 As tDosTbl = .GetClone(rowTemplate)
                With tbl2
                    .Cols.Add(tbl21)
                    .Cols.Add(tbl22)
                    .Cols(0).SetColumnAttribs(45, False, 1)
                    .Cols(1).SetColumnAttribs(50, False, 1)
                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Address : " & sCusAdd
                End With

                '3
                Dim tbl31 As tDosTbl = .GetClone(tbl2, _
                           "TITLE4", eHoriAlign.Left, _
                            eEscPrint.Normal, eStrngCase.Upper, 0)
                ' tbl31, tbl41 and tbl42 are clones of tbl2 and rely on it already having two
                ' columns. Only the cell texts are set on them.
                With tbl31
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    ' The trimmed length of the party number picks its label: 15 characters print
                    ' as GSTN, 10 as PAN, and anything else prints 'GSTN : N/A'. The printed value
                    ' itself is the untrimmed string.
                    If Len(cusGstno.ToString.Trim) = 15 Then
                        .Cols(1).Text = "GSTN : " & cusGstno
                    ElseIf Len(cusGstno.ToString.Trim) = 10 Then
                        .Cols(1).Text = "PAN : " & cusGstno
                    Else
                        .Cols(1).Text = "GSTN : N/A"
                    End If
                End With

                '4
                Dim tbl41 As tDosTbl = .GetClone(tbl2, _
                           "TITLE5", eHoriAlign.Left, _
                            eEscPrint.Normal, eStrngCase.Upper, 0)
                With tbl41
                    .Cols(0).Text = BusinessData.Options.Company.tin
                    .Cols(1).Text = "DL : " & sDL
                End With
                '4
                Dim tbl42 As tDosTbl = .GetClone(tbl2, _
                           "TITLE5", eHoriAlign.Left, _
                            eEscPrint.Normal, eStrngCase.Upper, 0)
                With tbl42
                    ' Puts the company DL number on the left and the customer phone and state code
                    ' on the right.
                    .Cols(0).Text = "DL : " & BusinessData.Options.Company.dl_no
                    .Cols(1).Text = "Contact No- " & sCusPh & " State- " & sStateCode
                End With
                ' The order of these calls is the printed order of the first page's heading rows.
                .ToTable(tbl0)
                .ToTable(tbl1)
                .ToTable(tbl2)
                .ToTable(tbl31)
                .ToTable(tbl41)
                .ToTable(tbl42)


                ' These are the item grid captions. The same s0 to s12 variables are reused in the
                ' loop below to hold each item's cell texts.
                Dim s0 As String = "MFG", s1 As String = "Batch", _
                              s2 As String = "Exp", s3 As String = "Description & Pack", s4 As String = "Qty", _
                              s5 As String = "Fr.", s6 As String = "HSN", s7 As String = "MRP", _
                              s8 As String = "Rate", s9 As String = "IDISC", s10 As String = "TDISC", _
                              s11 As String = "GST", s12 As String = "Amount"
                ' GetLine(0, ...) gives the separator row placed above and below the caption row.
                Dim tblHead As tDosTbl = .GetLine(0, eHoriAlign.Left)
                Dim detailCol As tDosTbl = .GetClone(rowTemplate)
                With detailCol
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
                    .Cols.Add(.GetNew)
                    ' The sizes of the thirteen grid columns add up to 93:
                    ' 4+9+5+19+6+5+8+8+8+5+5+3+8.
                    .Cols(0).SetColumnAttribs(4, False, 1)
                    .Cols(1).SetColumnAttribs(9, False, 1)
                    .Cols(2).SetColumnAttribs(5, False, 1)
                    .Cols(3).SetColumnAttribs(19, False, 1)
                    .Cols(4).SetColumnAttribs(6, True, 1)
                    .Cols(5).SetColumnAttribs(5, True, 1)
                    .Cols(6).SetColumnAttribs(8, True, 1)
                    .Cols(7).SetColumnAttribs(8, True, 1)
                    .Cols(8).SetColumnAttribs(8, True, 1)
                    .Cols(9).SetColumnAttribs(5, True, 1)
                    .Cols(10).SetColumnAttribs(5, True, 1)
                    .Cols(11).SetColumnAttribs(3, True, 1)
                    .Cols(12).SetColumnAttribs(8, True, 1)

                    .Cols(0).EscCode = eEscPrint.Compressed
                    .Cols(1).EscCode = eEscPrint.Compressed
                    .Cols(2).EscCode = eEscPrint.Compressed
                    .Cols(3).EscCode = eEscPrint.Compressed
                    .Cols(4).EscCode = eEscPrint.Compressed
                    .Cols(5).EscCode = eEscPrint.Compressed
                    .Cols(6).EscCode = eEscPrint.Compressed
                    .Cols(7).EscCode = eEscPrint.Compressed
                    .Cols(8).EscCode = eEscPrint.Compressed
                    .Cols(9).EscCode = eEscPrint.Compressed
                    .Cols(10).EscCode = eEscPrint.Compressed
                    .Cols(11).EscCode = eEscPrint.Compressed
                    .Cols(12).EscCode = eEscPrint.Compressed
                    .Cols(0).Text = s0
                    .Cols(1).Text = s1
                    .Cols(2).Text = s2
                    .Cols(3).Text = s3
                    .Cols(4).Text = s4
                    .Cols(5).Text = s5
                    .Cols(6).Text = s6
                    .Cols(7).Text = s7
                    .Cols(8).Text = s8
                    .Cols(9).Text = s9
                    .Cols(10).Text = s10
                    ' The tax caption follows OtherState. In each item row this column holds
                    ' taxpercent with no decimals.
                    If InSameState = False Then
                        .Cols(11).Text = "GST"
                    Else
                        .Cols(11).Text = "IGST"
                    End If
                    .Cols(12).Text = s12
                End With

                ' The caption row, framed by two separators, goes out once here after the heading
                ' rows.
                .ToTable(tblHead) 'header print
                .ToTable(detailCol) 'header print
                .ToTable(tblHead)
                ' ToRepeat is given the title, the first three party rows and the framed caption
                ' row. tbl41 and tbl42 are not among them.
                .ToRepeat(tbl0)
                .ToRepeat(tbl1)
                .ToRepeat(tbl2)
                .ToRepeat(tbl31)
                .ToRepeat(tblHead)
                .ToRepeat(detailCol)
                .ToRepeat(tblHead)

                Dim SNo As Integer = 0
                ' Walks the raw Rows of the DataTable behind BsItemLedger, so a Filter or Sort set
                ' on the BindingSource does not change which lines print or their order. detailCol
                ' is refilled and passed to ToTable once per row.
                For Each drItemTran As DataRow In BsItemLedger.DataSource.Rows


                    ' The manufacturer is cut to its first 5 characters.
                    If Len(drItemTran.Item("MFG").ToString) > 5 Then
                        s0 = drItemTran.Item("MFG").ToString.Substring(0, 5)
                    Else
                        s0 = drItemTran.Item("MFG").ToString
                    End If

                    ' Right keeps the last 12 characters of the batch, so a 14-character batch
                    ' loses its first two.
                    s1 = Right(drItemTran.Item("mybatch").ToString, 12)

                    ' An empty expiry prints blank. Otherwise the two-digit month and year are
                    ' printed as MM/yy.
                    If drItemTran.Item("expdt").ToString <> "" Then
                        s2 = CDate(drItemTran.Item("expdt")).ToString("MM/yy")
                    Else
                        s2 = ""
                    End If

                    ' A name over 30 characters keeps 26 of them when a DrugType is present,
                    ' leaving room for the bracketed type from ModuleSystem.Left with 2. It keeps
                    ' 30 characters when there is no type. Shorter names are printed whole, with
                    ' the bracketed type appended when present.
                    If Len(drItemTran.Item("nm").ToString) > 30 Then
                        If Len(drItemTran.Item("DrugType").ToString.Trim) > 0 Then
                            s3 = drItemTran.Item("nm").ToString.Substring(0, 26) & "(" & ModuleSystem.Left(drItemTran.Item("DrugType").ToString, 2) & ")"
                        Else
                            s3 = drItemTran.Item("nm").ToString.Substring(0, 30)
                        End If
                    Else
                        If Len(drItemTran.Item("DrugType").ToString.Trim) > 0 Then
                            s3 = drItemTran.Item("nm").ToString & "(" & ModuleSystem.Left(drItemTran.Item("DrugType").ToString, 2) & ")"
                        Else
                            s3 = drItemTran.Item("nm").ToString
                        End If
                    End If
                    ' Quantity shows one decimal. Free quantity shows only when above zero;
                    ' otherwise its cell is blank.
                    s4 = .Tools.FormatDec(CDec(drItemTran.Item("qty")), 1)
                    If drItemTran.Item("freeqty") > 0 Then
                        s5 = .Tools.FormatDec(CDec(drItemTran.Item("freeqty")), 1)
                    Else
                        s5 = ""
                    End If

                    ' The HSN code is cut to 8 characters.
                    If Len(drItemTran.Item("hsn").ToString.Trim) > 8 Then
                        s6 = drItemTran.Item("hsn").ToString.Substring(0, 8)
                    Else
                        s6 = drItemTran.Item("hsn").ToString
                    End If

                    s7 = .Tools.FormatDec(CDec(drItemTran.Item("mrpall")), 2)
                    s8 = .Tools.FormatDec(CDec(drItemTran.Item("billrate")), 2)
                    s9 = .Tools.FormatDec(CDec(drItemTran.Item("idiscPercent")), 2)


                    ' The TDISC cell shows TradeDiscPercent plus Excise, so 4 and 1 print as 5.00.
                    ' A line with Excise above 0 also gets ' *' after its net amount.
                    s10 = .Tools.FormatDec(CDec(drItemTran.Item("tradediscpercent") + drItemTran.Item("Excise")), 2)
                    s11 = .Tools.FormatDec(CDec(drItemTran.Item("taxpercent")), 0)
                    If drItemTran.Item("Excise") > 0 Then
                        s12 = .Tools.FormatDec(CDec(drItemTran.Item("NetAmt")), 2) & " *"
                    Else
                        s12 = .Tools.FormatDec(CDec(drItemTran.Item("NetAmt")), 2)
                    End If


                    With detailCol
                        ' detailCol is the same object for every item, so all 13 columns are set
                        ' back to compressed before this row's bold choice is made.
                        .Cols(0).EscCode = eEscPrint.Compressed
                        .Cols(1).EscCode = eEscPrint.Compressed
                        .Cols(2).EscCode = eEscPrint.Compressed
                        .Cols(3).EscCode = eEscPrint.Compressed
                        .Cols(4).EscCode = eEscPrint.Compressed
                        .Cols(5).EscCode = eEscPrint.Compressed
                        .Cols(6).EscCode = eEscPrint.Compressed
                        .Cols(7).EscCode = eEscPrint.Compressed
                        .Cols(8).EscCode = eEscPrint.Compressed
                        .Cols(9).EscCode = eEscPrint.Compressed
                        .Cols(10).EscCode = eEscPrint.Compressed
                        .Cols(11).EscCode = eEscPrint.Compressed
                        .Cols(12).EscCode = eEscPrint.Compressed

                        ' Lines with a MultiMRP above 1 or with non-empty remarks print
                        ' description and MRP in bold.
                        If drItemTran.Item("MultiMRP") > 1 Or Len(drItemTran.Item("remarks").ToString.Trim) > 0 Then
                            detailCol.Cols(3).EscCode = eEscPrint.Bold
                            detailCol.Cols(7).EscCode = eEscPrint.Bold
                        Else
                            detailCol.Cols(3).EscCode = eEscPrint.Compressed
                            detailCol.Cols(7).EscCode = eEscPrint.Compressed
                        End If

                        .Cols(0).Text = s0
                        .Cols(1).Text = s1
                        .Cols(2).Text = s2
                        .Cols(3).Text = s3
                        .Cols(4).Text = s4
                        .Cols(5).Text = s5
                        .Cols(6).Text = s6
                        .Cols(7).Text = s7
                        .Cols(8).Text = s8
                        .Cols(9).Text = s9
                        .Cols(10).Text = s10
                        .Cols(11).Text = s11
                        .Cols(12).Text = s12
                    End With
                    .ToTable(detailCol)
                Next


                'summary band

                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))
                ' tot1 holds the captions for tot2's figures in columns 0 to 6. In columns 7 and 8
                ' each row pairs its own label and amount: Taxable with the master dr_amt in tot1,
                ' and GST or IGST with the tax total in tot2. The sizes sum to 7*10+15+10 = 95.
                Dim tot1 As tDosTbl = .GetNew
                With tot1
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
                    If InSameState = False Then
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
                    .Cols(7).Text = "Taxable"
                    .Cols(8).Text = .FormatDec(totDebit, 2)

                End With
                .ToSummaryBand(tot1)
                Dim tot2 As tDosTbl = .GetNew
                With tot2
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

                    ' COUNT(ItemID) counts the journal's itemtran rows whose ItemID is not NULL.
                    .Cols(0).Text = .FormatDec(itemCount, 0)
                    .Cols(1).Text = .FormatDec(totAmount, 2)
                    ' When OtherState is False, a tax total of 180 prints as 90.00 under both CGST
                    ' and SGST. When it is True, 180.00 goes under IGST and the SGST cell is
                    ' blank.
                    If InSameState = False Then
                        .Cols(2).Text = .FormatDec(totTax / 2, 2)
                        .Cols(3).Text = .FormatDec(totTax / 2, 2)
                    Else
                        .Cols(2).Text = .FormatDec(totTax, 2)
                        .Cols(3).Text = ""
                    End If

                    .Cols(4).Text = .FormatDec(totMRP, 2)
                    .Cols(5).Text = .FormatDec(totFree, 2)
                    .Cols(6).EscCode = eEscPrint.Bold
                    ' The bold TCS figure comes from TCSamount. It is 0 when that field is NULL or
                    ' BsTran is empty.
                    .Cols(6).Text = .FormatDec(tcsAmt, 2)
                    If InSameState = False Then
                        .Cols(7).Text = "GST"
                    Else
                        .Cols(7).Text = "IGST"
                    End If
                    .Cols(8).Text = .FormatDec(totTax, 2)
                End With
                .ToSummaryBand(tot2)

                Dim tot3 As tDosTbl = .GetNew
                With tot3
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
                    ' Prints the Add and Less charges with their descriptions, and the discount
                    ' negated: IDD 9 plus trdDisc 3 prints as -12.00.
                    .Cols(0).Text = sAdd
                    .Cols(1).Text = .FormatDec(AddAmt, 2)
                    .Cols(2).Text = sLess
                    .Cols(3).Text = .FormatDec(LessAmt, 2)
                    .Cols(4).Text = "Discount"
                    .Cols(5).Text = .FormatDec(totDisc * -1, 2)
                End With
                .ToSummaryBand(tot3)

                Dim tot4 As tDosTbl = .GetNew
                With tot4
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
                    ' The print time from TimeOfDay follows 'Print at' with no space. The
                    ' adjustment description and amount, then RoundOffAmt, come after it.
                    .Cols(0).Text = "Print at" & TimeOfDay.ToShortTimeString
                    .Cols(1).Text = sAdjDesc
                    .Cols(2).Text = .FormatDec(AdjAmt, 2)
                    .Cols(3).Text = "Rounded"
                    .Cols(4).Text = .FormatDec(RndOff, 2)
                End With
                .ToSummaryBand(tot4)

                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                Dim totN0 As tDosTbl = .GetNew()
                With totN0
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)


                    .Cols(0).SetColumnAttribs(60, False, 1)
                    .Cols(1).SetColumnAttribs(25, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)


                    ' Fills the net line: NumSpell's text for GrossAmt, passed through Val as a
                    ' Double, then NET and GrossAmt with two decimals.
                    .Cols(0).Text = .NumSpell(Val(GrossAmt))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(GrossAmt, 2)
                End With
                .ToSummaryBand(totN0)

                ' totN0 is filled again after being passed to ToSummaryBand. Its NET cells are
                ' cleared and column 0 gets the balance and journal remarks.
                With totN0
                    ' With the PrintBalanceOnBill option on, the credit account's NetBalance from
                    ' AccLedgerList is combined with the remarks. With it off, only the remarks
                    ' are used.
                    If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
                        Dim netBal As Decimal = 0
                        netBal = HisabSys.DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, _
                                                          eConnString.BussinessOrData)
                        If IsDBNull(netBal) Then

                        Else
                            If netBal <> 0 Then
                                netBal = HisabSys.DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, _
                                                           eConnString.BussinessOrData)
                            Else
                                netBal = 0
                            End If
                        End If
                        ' If netBal is zero and audit is empty, column 0 is cleared.
                        If netBal = 0 And Len(audit) > 0 Then
                            ' A zero balance with remarks shows just the remarks. A balance such
                            ' as 1250 without remarks shows 'Last ledger Balance is ' plus
                            ' FormatDec(1250, 2). A nonzero balance and remarks are joined with '
                            ' :: '.
                            .Cols(0).Text = audit
                        ElseIf Len(audit) = 0 And netBal <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(netBal, 2).ToString()
                        ElseIf netBal <> 0 And Len(audit) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(netBal, 2).ToString() & " :: " & audit
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        ' Without the balance option, empty remarks leave column 0 blank.
                        If Len(audit) > 0 Then
                            .Cols(0).Text = audit
                        Else
                            .Cols(0).Text = ""
                        End If
                    End If
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With
                .ToSummaryBand(totN0)

                ' In the footer line, a non-empty billRemarks option replaces whatever column 0
                ' would otherwise hold. Otherwise a found payment above 0 is shown: LastAmt 500
                ' gives 'Rs 500', then the date as dd-MM-yyyy and its remarks. Column 1 carries
                ' 'For ' and the company name.
                Dim totN2 As tDosTbl = .GetNew()
                With totN2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)


                    .Cols(0).SetColumnAttribs(60, True, 1)
                    .Cols(1).SetColumnAttribs(35, True, 1)


                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & audit
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & ModuleMain1.oOPTION1.billRemarks
                    Else
                        If LastAmt > 0 Then
                            .Cols(0).Text = "Hisab EBA: Last payment received Rs " & LastAmt.ToString & "  Date : " & lastDt.ToString("dd-MM-yyyy") & " " & lastremarks
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(totN2)

                ' totN3 has two empty cells and is added twice as blank rows at the end of the
                ' summary band.
                Dim totN3 As tDosTbl = .GetNew()
                With totN3
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)


                    .Cols(0).SetColumnAttribs(55, True, 1)
                    .Cols(1).SetColumnAttribs(40, True, 1)


                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(totN3)

                .ToSummaryBand(totN3)


                ' TableStop is the last call made on oTable, after all table, repeat and summary
                ' rows are in.
                .TableStop()
            End With

        Catch ex As Exception
            ' The exception is shown through the common error handler and the routine then returns
            ' normally.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub


#End Region 'TABLES
End Class
End Namespace
