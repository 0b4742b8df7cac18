' Builds a printable sale bill for one journal entry on a character grid at 15 characters per
' inch, using the DosTable report builder. The data comes from three binding sources: the master
' journal row, the transaction totals row and the item ledger rows. It also runs direct SQL
' aggregates over itemtran for the same journal. Header tables are emitted once with ToTable and
' registered with ToRepeat so they print again on later pages. Each item line is written by
' overwriting the texts of one shared table object before ToTable. Footer rows go into the summary
' band, and TableStop closes the report, while any exception is passed to the common error
' display.
Imports HisabSys
Namespace HisabGST.oReports
Partial Public Class DOS

#Region "Bill"
    ''' <summary>
    ''' journalID filters every itemtran query and names the DosTable. From BsMaster's current row
    ''' the method takes the bill amount, voucher, dates, remarks and credit account. BsTran's
    ''' current row supplies footer totals and labels. BsItemLedger's current row supplies party
    ''' details, and every row of its DataSource becomes an item line, so callers must position each
    ''' source on the intended record first.
    ''' </summary>
    Public Sub SaleBill3(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource)
        Try
            Dim oStatus As eRepoStatus = eRepoStatus.NA

            ' Paper is the bill size with margins 0, 20, 20, 20. Auto page numbering is configured
            ' but switched off (SwithOn False), so the prefix and alignment take effect only if it
            ' is turned on.
            Dim PgSettings As New HisabSys.Reports.tPgSettings
            With PgSettings
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)

                With .AutoPgNo : .SwithOn = False : .Prefix = "Page - " : .Align = eAutoPgnoAlign.BottomRight : End With

            End With

            ' The journal id text names the table, and the 15 CPI pitch decides how many
            ' characters fit a row.
            Dim dosTable As New Reports.DosTable(journalID.ToString, PgSettings, eDotPitch.CPI15, 0, 0)
            With dosTable
                .ShowMarginBoundsInPreview = True
                'Setting Tables
                Dim tblRowTemplate As Reports.tDosTbl = .GetNew()
                tblRowTemplate.Text = "Row Template"
                ' The banner clone is centred and underlined, and SkipFullCompress is set on it.
                Dim tblTaxInvoice As Reports.tDosTbl = .GetClone(tblRowTemplate, " TAX INVOICE", , eEscPrint.Normal, , 0)
                With tblTaxInvoice
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Underline
                    .SkipFullCompress = True
                End With
                'END TaxInvoice
                Dim BillAmount As Decimal = 0
                Dim sChallanNo As String = "", sDate As String = "", sDueDate As String = ""
                Dim iDueDays As Integer = 0


                ' Due days come from N1 of accDetails for the bill's credit account. Val on the
                ' string form gives 0 for an empty or non-numeric value, which makes the due date
                ' equal the bill date. Example: journal_dt of 1 March with N1 = 30 gives a due
                ' date of 31 March.
                iDueDays = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))
                If Not BsMaster Is Nothing Then
                    If BsMaster.Count > 0 Then
                        ' BillAmount is printed later in the Taxable column of the first footer
                        ' row.
                        BillAmount = BsMaster.Current("dr_amt")
                        sChallanNo = BsMaster.Current("voucher_id")
                        sDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        sDueDate = .Tools.DateAny(DateAdd(DateInterval.Day, CDbl(iDueDays), BsMaster.Current("journal_dt")))
                    End If
                End If

                Dim sLicNo As String = "", sRegNo As String = ""
                Dim dTotGrossAmt As Decimal = 0, dTotAdd As Decimal = 0, dTotLess As Decimal = 0, dRoundOff As Decimal = 0, sCustomer As String = ""
                Dim sAddress As String = ""
                Dim iTotItem As Integer = 0
                Dim dTotMRP As Decimal = 0, dTotTrade As Decimal = 0, dTotEd As Decimal = 0, dTotFree As Decimal = 0, dTotDisc As Decimal = 0, dTotAmount As Decimal = 0, dTaxValue As Decimal = 0
                'END TOP2

                Dim bOtherState As Boolean = False
                ' OtherState chooses between CGST/SGST/GST footer columns (False) and a single
                ' IGST column (True).
                bOtherState = BsItemLedger.Current("OtherState")
                sRegNo = BsItemLedger.Current("RegNo").ToString

                ' An aggregate with no GROUP BY returns one row for the journal. For example,
                ' totMRP is the sum of mrpall*totqty and totFree is the sum of mrpall*freeqty, so
                ' free goods are valued at MRP.
                Dim sql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax " &
                    "FROM itemtran WHERE journalID = " & journalID.ToString

                Using r = DataMaster.oSQL.Run.Reader(sql, eConnString.BussinessOrData)
                    If r.HasRows Then
                        ' Because the query yields a single row, this loop assigns each total
                        ' once.
                        While r.Read
                            iTotItem = r("totCount")
                            dTotMRP = r("totMRP")
                            dTotAmount = r("totAmount")
                            dTotTrade = r("totTrade")
                            dTotEd = r("totED")
                            dTotFree = r("totFree")
                            dTaxValue = r("totTax")
                        End While
                    End If
                End Using

                ' Both discounts are taken on the unit rate net of EDamt. Example: idiscPercent 5,
                ' billRate 110, EDamt 10, qty 2 gives 5*100*2*0.01 = 10. The combined amount is
                ' printed negated in the second footer row.
                dTotDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                Dim dTradeDisc As Decimal = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                Dim dIDTDiscAmount As Decimal = dTotDisc + dTradeDisc

                ' These labels and the zeroed totals are what print when BsTran is missing or
                ' empty.
                Dim sAddFooter As String = "Add", sLessFooter As String = "Less", sAdjustFooter As String = ""
                Dim sLastLedgerRouteName As String = ""
                Dim sLastLedgerRemarks As String = ""
                Dim dAdjAmount As Decimal = 0
                Dim dLastLedgerDate As Date = Now
                Dim dLastLedgerAmt As Decimal = 0
                Dim sLastReceiptRemarks As String = ""

                If Not BsTran Is Nothing Then
                    If BsTran.Count > 0 Then
                        dTotGrossAmt = BsTran.Current("GrossAmt")
                        dTotAdd = BsTran.Current("AddAmt")
                        dTotLess = BsTran.Current("LessAmt")
                        dRoundOff = BsTran.Current("RoundOffAmt")
                        sCustomer = BsTran.Current("T1")
                        sAddress = BsTran.Current("T11")

                        sAddFooter = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        sLessFooter = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        ' An empty adjustment description falls back to "Adjustment" below.
                        sAdjustFooter = BsTran.Current("AdjDescription").ToString.Trim
                        sAddFooter = IIf(sAddFooter.Length > 0, sAddFooter, "Add")
                        sLessFooter = IIf(sLessFooter.Length > 0, sLessFooter, "Less")
                        sAdjustFooter = IIf(sAdjustFooter.Length > 0, sAdjustFooter, "Adjustment")
                        ' CDec needs a convertible AdjAmt value in the current BsTran row.
                        dAdjAmount = CDec(BsTran.Current("AdjAmt"))
                        'Payment Received Information
                        sLastLedgerRouteName = BsItemLedger.Current("RouteName")
                        sLastLedgerRemarks = BsMaster.Current("journal_remarks")

                        ' Picks the latest journal row for the same credit account whose
                        ' entryScreen is Receive or Journal, ordering by date descending with
                        ' top(1). Its date, amount and remarks feed the last-payment line in the
                        ' final footer.
                        Dim sqlLastReceipt As String = "select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc"
                        Using dtLast As DataTable = DataMaster.oSQL.openQuery(sqlLastReceipt, -100)
                            ' With no such row, dLastLedgerDate stays at Now and dLastLedgerAmt
                            ' stays 0, so the footer drops the last-payment text.
                            If dtLast.Rows.Count > 0 Then
                                dLastLedgerDate = dtLast.Rows(0)("journal_dt").ToString
                                dLastLedgerAmt = Val(dtLast.Rows(0)("dr_amt").ToString)

                                sLastReceiptRemarks = dtLast.Rows(0)("journal_remarks").ToString
                            End If
                        End Using

                    End If
                End If

                Dim sGST As String = ""
                ' The party's tax id text is classified by its trimmed length when the fourth
                ' title row is built.
                sGST = BsItemLedger.Current("CrAcGSTN").ToString
                '---------------------- LEFT TOP DETAILS -----------------------
                Dim tblTitle1 As Reports.tDosTbl = .GetClone(tblRowTemplate, "TITLE2", , eEscPrint.Normal, , 0)
                Dim tclTitle11 As Reports.tDosTbl = .GetClone(tblRowTemplate)
                Dim tclTitle12 As Reports.tDosTbl = .GetClone(tblRowTemplate)

                With tblTitle1
                    .Cols.Add(tclTitle11)
                    .Cols.Add(tclTitle12)

                    .Cols(0).SetColumnAttribs(35)
                    .Cols(1).SetColumnAttribs(60)

                    .Cols(0).EscCode = eEscPrint.Italics
                    .Cols(1).EscCode = eEscPrint.Italics

                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Right

                    .Cols(0).Text = BusinessData.Options.Company.Name
                    .Cols(1).Text = "Memo No: " & sChallanNo & " Date:" & sDate & " [Due:" & sDueDate & "]"

                End With

                ' Column widths 45 and 50 set here are inherited by tblTitle3 and tblTitle4, which
                ' are cloned from this table.
                Dim tblTitle2 As Reports.tDosTbl = .GetClone(tblRowTemplate, "TITLE3", , eEscPrint.Normal, , 0)
                Dim tclTitle21 As Reports.tDosTbl = .GetClone(tblRowTemplate)
                Dim tclTitle22 As Reports.tDosTbl = .GetClone(tblRowTemplate)

                With tblTitle2
                    .Cols.Add(tclTitle21)
                    .Cols.Add(tclTitle22)

                    .Cols(0).SetColumnAttribs(45)
                    .Cols(1).SetColumnAttribs(50)

                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal

                    .Cols(1).Align = eHoriAlign.Left

                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Customer: " & sCustomer & " [" & sLastLedgerRouteName & "]"

                End With

                Dim tblTitle3 As Reports.tDosTbl = .GetClone(tblTitle2, "TITLE4", , eEscPrint.Normal, , 0)
                With tblTitle3
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " & sAddress
                End With

                Dim tblTitle4 As Reports.tDosTbl = .GetClone(tblTitle2, "TITLE5", , eEscPrint.Normal, , 0)
                'setting TIN and DL No Values in first Line
                With tblTitle4
                    .Cols(0).Text = BusinessData.Options.Company.tin & "  DL: " & BusinessData.Options.Company.dl_no
                    ' A 15-character id prints as GSTN and a 10-character id prints as PAN; any
                    ' other length prints "GSTN: N/A". The length test trims the value, but the
                    ' printed text is the untrimmed string.
                    If Len(sGST.ToString.Trim) = 15 Then
                        .Cols(1).Text = "GSTN: " & sGST & "  DL: " & sRegNo
                    ElseIf Len(sGST.ToString.Trim) = 10 Then
                        .Cols(1).Text = "PAN : " & sGST & "  DL: " & sRegNo
                    Else
                        .Cols(1).Text = "GSTN: N/A  DL: " & sRegNo
                    End If

                End With
                'ADDING  DOS-TABLE IN REPORT

                ''---------------------- HEADER -----------------------
                .ToTable(tblTaxInvoice)
                ' These title rows are emitted once here for the first page. Only tblTaxInvoice
                ' through tblTitle3 are passed to ToRepeat below, so the tax-id row tblTitle4
                ' appears on the first page only.
                .ToTable(tblTitle1)
                .ToTable(tblTitle2)
                .ToTable(tblTitle3)
                .ToTable(tblTitle4)

                ' These captions fill the column header, and the same variables are reused as
                ' per-item buffers inside the loop.
                Dim sQty As String = "Qty"
                Dim sFree As String = "Fr."
                Dim sDesc As String = "Description & Pack"
                Dim sMFG As String = "MFG"
                Dim sExp As String = "Exp"
                Dim sBatch As String = "Batch"
                Dim sHsn As String = "HSN"
                Dim sMRP As String = "MRP"
                Dim sRate As String = "Rate"
                Dim sDisc As String = "DISC"
                Dim sCgst As String = "CGST"
                Dim sSgst As String = "SGST"
                Dim sAmount As String = "Amount"
                '---------------------- TABLE HEADER -----------------------

                Dim tblDetailLine As Reports.tDosTbl = .GetLine(0)

                Dim tblDetailHead As Reports.tDosTbl = .GetClone(tblRowTemplate)
                With tblDetailHead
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

                    ' grid style row
                    .Cols(0).SetColumnAttribs(6, , 1)
                    .Cols(1).SetColumnAttribs(5, , 1)
                    .Cols(2).SetColumnAttribs(19, , 1)
                    .Cols(3).SetColumnAttribs(4, , 1)
                    .Cols(4).SetColumnAttribs(6, True)
                    .Cols(5).SetColumnAttribs(10, True)
                    .Cols(6).SetColumnAttribs(5, True)
                    .Cols(7).SetColumnAttribs(8, True)
                    .Cols(8).SetColumnAttribs(8, True)
                    .Cols(9).SetColumnAttribs(6, True)
                    .Cols(10).SetColumnAttribs(5, True)
                    .Cols(11).SetColumnAttribs(5, True)
                    .Cols(12).SetColumnAttribs(8, True)

                    .Cols(0).Text = sQty
                    .Cols(1).Text = sFree
                    .Cols(2).Text = sDesc
                    .Cols(3).Text = sMFG
                    .Cols(4).Text = sExp
                    .Cols(5).Text = sBatch
                    .Cols(6).Text = sHsn
                    .Cols(7).Text = sMRP
                    .Cols(8).Text = sRate
                    .Cols(9).Text = sDisc
                    .Cols(10).Text = sCgst
                    .Cols(11).Text = sSgst
                    .Cols(12).Text = sAmount
                End With

                .ToTable(tblDetailLine)
                .ToTable(tblDetailHead)
                .ToTable(tblDetailLine)

                ' Registered in this order, the banner, three title rows and ruled column header
                ' are reprinted at the top of each following page.
                .ToRepeat(tblTaxInvoice)
                .ToRepeat(tblTitle1)
                .ToRepeat(tblTitle2)
                .ToRepeat(tblTitle3)
                .ToRepeat(tblDetailLine)
                .ToRepeat(tblDetailHead)
                .ToRepeat(tblDetailLine)

                '---------------------- DETAILS -----------------------


                Dim iCount As Integer = 0

                ' Iterates every row of the DataSource table, not only BsItemLedger's current row.
                ' tblDetailRow refers to the same object as tblDetailHead, so each pass overwrites
                ' that object's texts and escape codes before emitting it.
                For Each oRow As DataRow In BsItemLedger.DataSource.Rows
                    'Item Name
                    Dim tblDetailRow As Reports.tDosTbl = tblDetailHead

                    ' Rows with remarks print the name and MRP in italics. The Else resets both
                    ' columns to normal, because the shared object would otherwise carry italics
                    ' into the following rows.
                    If Len(oRow("remarks").ToString.Trim) > 0 Then
                        tblDetailHead.Cols(2).EscCode = eEscPrint.Italics
                        tblDetailHead.Cols(7).EscCode = eEscPrint.Italics
                    Else
                        tblDetailHead.Cols(2).EscCode = eEscPrint.Normal
                        tblDetailHead.Cols(7).EscCode = eEscPrint.Normal
                    End If

                    ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                    ' "ABC" and a gap stays before the next column.
                    If Len(oRow("MFG").ToString) > 3 Then
                        sMFG = oRow("MFG").ToString.Substring(0, 3)
                    Else
                        sMFG = oRow("MFG").ToString
                    End If

                    ' The last nine characters of the batch are kept to fit the 10-wide batch
                    ' column.
                    sBatch = Right(oRow("mybatch").ToString, 9)

                    ' An empty expiry prints blank; otherwise it must convert with CDate and
                    ' prints as month/two-digit year.
                    If oRow("expdt").ToString <> "" Then
                        sExp = CDate(oRow("expdt")).ToString("MM/yy")
                    Else
                        sExp = ""
                    End If
                    ' Names longer than 18 characters are cut to their first 18, to fit the
                    ' 19-wide description column.
                    If Len(oRow("nm").ToString) > 18 Then
                        sDesc = oRow("nm").ToString.Substring(0, 18)
                    Else
                        sDesc = oRow("nm").ToString
                    End If

                    sQty = .Tools.FormatDec(oRow("qty"), 1)
                    ' Free quantity is shown with one decimal and left blank when zero or less.
                    If oRow("freeqty") > 0 Then
                        sFree = .Tools.FormatDec(oRow("freeqty"), 1)
                    Else
                        sFree = ""
                    End If

                    ' HSN codes whose trimmed length exceeds 4 keep only their first four
                    ' characters, to fit the 5-wide column.
                    If Len(oRow("hsn").ToString.Trim) > 4 Then
                        sHsn = oRow("hsn").ToString.Substring(0, 4)
                    Else
                        sHsn = oRow("hsn").ToString
                    End If

                    sMRP = .Tools.FormatDec(oRow("mrpall"), 2)
                    sRate = .Tools.FormatDec(oRow("billrate"), 2)
                    ' The two discount percents are summed and negated. Example: trade 2 and item
                    ' 3 print as -5.00.
                    sDisc = .Tools.FormatDec((oRow("tradediscpercent") + oRow("idiscPercent")) * -1, 2)
                    ' The tax percent is split evenly into both columns. Example: 12 prints 6.0
                    ' and 6.0, whatever OtherState holds.
                    sCgst = .Tools.FormatDec(oRow("taxpercent") / 2, 1)
                    sSgst = .Tools.FormatDec(oRow("taxpercent") / 2, 1)

                    sAmount = .Tools.FormatDec(oRow("NetAmt"), 2)

                    With tblDetailRow
                        .Cols(0).Text = sQty
                        .Cols(1).Text = sFree
                        .Cols(2).Text = sDesc
                        .Cols(3).Text = sMFG
                        .Cols(4).Text = sExp
                        .Cols(5).Text = sBatch
                        .Cols(6).Text = sHsn
                        .Cols(7).Text = sMRP
                        .Cols(8).Text = sRate
                        .Cols(9).Text = sDisc
                        .Cols(10).Text = sCgst
                        .Cols(11).Text = sSgst
                        .Cols(12).Text = sAmount
                    End With
                    .ToTable(tblDetailRow)
                Next

                '---------------------- DETAILS FOOTER -----------------------
                .ToSummaryBand(.GetLine(0))

                ' This seven-column row (10*5+35+10 = 95) is emitted twice. It first prints as a
                ' caption row, then is overwritten and printed again with values.
                Dim tblDetailFoot1 As Reports.tDosTbl = .GetNew
                With tblDetailFoot1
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
                    If bOtherState = False Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                        .Cols(4).Text = "GST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If

                    .Cols(5).Text = "Amount"
                    ' On the caption pass the right-hand pair already shows "Amount" with the sum
                    ' of NetAmt over the journal's items.
                    .Cols(6).Text = .FormatDec(dTotAmount, 2)

                End With
                .ToSummaryBand(tblDetailFoot1)

                ' Second pass: item count, BillAmount as taxable, and tax. Example: dTaxValue
                ' 120.50 in state gives CGST 60.25, SGST 60.25 and GST 120.50. For another state
                ' the whole 120.50 goes under IGST and the other two cells are blank.
                With tblDetailFoot1
                    .Cols(0).Text = .FormatDec(iTotItem, 0)
                    .Cols(1).Text = .FormatDec(BillAmount, 2)
                    If bOtherState = False Then
                        .Cols(2).Text = .FormatDec(dTaxValue / 2, 2)
                        .Cols(3).Text = .FormatDec(dTaxValue / 2, 2)
                        .Cols(4).Text = .FormatDec(dTaxValue, 2)
                    Else
                        .Cols(2).Text = .FormatDec(dTaxValue, 2)
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If

                    .Cols(5).Text = sAddFooter
                    .Cols(6).Text = .FormatDec(dTotAdd, 2)

                End With
                .ToSummaryBand(tblDetailFoot1)

                ' Widths 20+10+10+10+10+25+10 = 95. The "Tot MRP" caption starts at character 50,
                ' which places it directly above the MRP total in the next row.
                Dim tblDetailFoot2 As Reports.tDosTbl = .GetNew
                With tblDetailFoot2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(20, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(5).SetColumnAttribs(25, True)
                    .Cols(6).SetColumnAttribs(10, True)

                    .Cols(0).Text = "Discount"
                    ' The combined item and trade discount is shown as a negative amount.
                    .Cols(1).Text = .FormatDec(dIDTDiscAmount * -1, 2)
                    .Cols(2).Text = "Free"
                    .Cols(3).Text = .FormatDec(dTotFree, 2)
                    .Cols(4).Text = "Tot MRP"
                    .Cols(5).Text = sLessFooter
                    .Cols(6).Text = .FormatDec(dTotLess, 2)

                End With
                .ToSummaryBand(tblDetailFoot2)

                ' Widths 40+10+10+25+10 = 95. The MRP total (characters 50–60) lines up under "Tot
                ' MRP", and "Rounded" lines up under the Less label.
                Dim tblDetailFoot3 As Reports.tDosTbl = .GetNew
                With tblDetailFoot3
                    'setting values
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(40, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(25, True)
                    .Cols(4).SetColumnAttribs(10, True)

                    .Cols(0).Text = sAdjustFooter
                    .Cols(1).Text = .FormatDec(dAdjAmount, 2)
                    .Cols(2).Text = .FormatDec(dTotMRP, 2)
                    .Cols(3).Text = "Rounded"
                    .Cols(4).Text = .FormatDec(dRoundOff, 2)
                End With
                .ToSummaryBand(tblDetailFoot3)
                ' A closing rule separates the totals from the net amount and message rows.
                .ToSummaryBand(.GetLine(0))

                ' NumSpell writes the gross amount in words on the left, with "NET" and the figure
                ' on the right (58+27+10 = 95).
                Dim tblFinalFooter1 As Reports.tDosTbl = .GetNew
                With tblFinalFooter1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(58)
                    .Cols(1).SetColumnAttribs(27, True)
                    .Cols(2).SetColumnAttribs(10, True)

                    .Cols(0).Text = .NumSpell(Val(dTotGrossAmt))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(dTotGrossAmt, 2)
                End With
                .ToSummaryBand(tblFinalFooter1)

                ' The same row object is reused for a message line, and its two right-hand cells
                ' are cleared at the end of this block.
                With tblFinalFooter1

                    Dim dNetBalance As Decimal
                    ' When balance printing is on, the account's NetBalance is read by hID. A zero
                    ' balance with remarks prints only the remarks, and balance 1500 without
                    ' remarks prints "Last ledger Balance is 1500". When both are present they are
                    ' joined with " :: ", and when neither is present the line is blank.
                    If oOPTION1.PrintBalanceOnBill Then
                        dNetBalance = 0
                        dNetBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)

                        If IsDBNull(dNetBalance) Then
                        ElseIf dNetBalance <> 0 Then
                            dNetBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                        Else
                            dNetBalance = 0
                        End If
                        If dNetBalance = 0 And Len(sLastLedgerRemarks) > 0 Then
                            .Cols(0).Text = sLastLedgerRemarks
                        ElseIf Len(sLastLedgerRemarks) = 0 And dNetBalance <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & dNetBalance.ToString
                        ElseIf dNetBalance <> 0 And Len(sLastLedgerRemarks) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & dNetBalance.ToString & " :: " & sLastLedgerRemarks
                        Else
                            .Cols(0).Text = ""
                        End If

                    Else
                        ' With balance printing off, only the journal remarks appear, or an empty
                        ' line.
                        If Len(sLastLedgerRemarks) > 0 Then
                            .Cols(0).Text = sLastLedgerRemarks
                        Else
                            .Cols(0).Text = ""
                        End If

                    End If

                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With

                .ToSummaryBand(tblFinalFooter1)

                ' Two columns of 60 and 35. Every branch below replaces the left text: option bill
                ' remarks after a fixed prefix when set; otherwise, when dLastLedgerAmt > 0, the
                ' last payment's amount, date in dd-MM-yyyy form and remarks; otherwise the prefix
                ' alone.
                Dim tblFinalFooter3 As Reports.tDosTbl = .GetNew
                With tblFinalFooter3
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(60, True)
                    .Cols(1).SetColumnAttribs(35, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & sLastLedgerRemarks

                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks
                    Else
                        If dLastLedgerAmt > 0 Then
                            .Cols(0).Text = "Hisab EBA: Last payment received Rs " & dLastLedgerAmt.ToString & "  Date : " & dLastLedgerDate.ToString("dd-MM-yyyy") & " " & sLastReceiptRemarks
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If
                    ' The right-hand column carries the signing line for the company name.
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(tblFinalFooter3)

                ' Two empty columns (55+40) emitted twice, adding two blank lines at the end of
                ' the summary band.
                Dim tblFinalFooter4 As Reports.tDosTbl = .GetNew
                With tblFinalFooter4

                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    'our remarks
                    .Cols(0).SetColumnAttribs(55, True)
                    .Cols(1).SetColumnAttribs(40, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""

                    .Cols(1).Text = "" 'for desc
                End With
                .ToSummaryBand(tblFinalFooter4)

                .ToSummaryBand(tblFinalFooter4)

                ' TableStop comes after the last summary row to close the report.
                .TableStop()

            End With

        Catch ex As Exception
            ' Any failure in queries, conversions or layout is shown through the common error
            ' routine. The exception is not rethrown, so the caller returns normally with the
            ' report unfinished.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
