' Builds a credit note printout for one journal entry as a DosTable of fixed-width text rows, and
' passes any exception to the shared error display. Header values come from the current rows of
' the master and transaction binding sources, plus a few database lookups. Item totals and
' discounts are summed in SQL over the itemtran rows of the journal GUID. Rows are appended in
' print order: title block and column header through ToTable, the same header rows again through
' ToRepeat, then one row per item ledger record, then summary band rows for totals, net amount,
' bill reference, remarks and signature. TableStop closes the table.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class DOS
    ''' <summary>
    ''' journalGUID selects the itemtran rows and is also passed to the DosTable constructor;
    ''' BsItemLedger supplies the item rows and the party GSTN, and BillRef is printed as given
    ''' under the net amount.
    ''' </summary>
    Sub CrNote2(journalGUID As String, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource, BillRef As String)
        Try
            'Variables 
            Dim oEcSts As eRepoStatus = eRepoStatus.NA
            ' Page settings use the HisabBill paper and the given margins; automatic page
            ' numbering gets a prefix and alignment but is switched off.
            Dim pgSett As New tPgSettings
            With pgSett
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.TopCenter
                End With
            End With

            'Create A Table
            Dim TableTaxi As DosTable = New DosTable(journalGUID.ToString, pgSett, eDotPitch.CPI17)
            With TableTaxi
                .ShowMarginBoundsInPreview = True
                'Some Variables
                Dim cP5C20CWS As tDosTbl = .GetNew
                cP5C20CWS.Text = "Row Template"
                ' The title clone is created left aligned and normal, then switched to centered
                ' and enlarged print.
                Dim tTitle1 As tDosTbl = .GetClone(cP5C20CWS, "   CREDIT NOTE", eHoriAlign.Left, eEscPrint.Normal)
                tTitle1.Align = eHoriAlign.Center
                tTitle1.EscCode = eEscPrint.Enlarged
                tTitle1.SkipFullCompress = True

                Dim blnFlag As Boolean = False
                Dim drAmt As Decimal = 0
                Dim voucherNo, voucherDate, dueDate As String : voucherNo = "" : voucherDate = "" : dueDate = ""
                Dim creditDays As Integer = 0

                ' Credit days come from the N1 column of the credit account's accDetails row;
                ' Convert.ToString turns a missing row or null into an empty string and Val turns
                ' that into 0.
                If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then creditDays = Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        drAmt = BsMaster.Current("dr_amt")
                        voucherNo = BsMaster.Current("voucher_id")
                        voucherDate = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                        ' Due date is the journal date moved forward by the credit days, so an
                        ' account with 30 credit days gets a due date 30 days after the journal
                        ' date.
                        dueDate = .Tools.DateAny(DateAdd(DateInterval.Day, creditDays, CDate(BsMaster.Current("journal_dt"))))
                    End If
                End If

                Dim sTemp1, sTemp2 As String : sTemp1 = "" : sTemp2 = ""
                Dim grossAmt, addAmt, lessAmt, roundOffAmt As Decimal : grossAmt = 0 : addAmt = 0 : lessAmt = 0 : roundOffAmt = 0
                Dim custName, custAddress As String : custName = "" : custAddress = ""
                Dim itemCount As Integer = 0

                Dim totMRP, totTrade, totED, totFree, itemDisc, tradeDisc, totDisc, totTax, totAmount As Decimal : totMRP = 0 : totTrade = 0 : totED = 0 : totFree = 0 : itemDisc = 0 : tradeDisc = 0 : totDisc = 0 : totTax = 0 : totAmount = 0

                ' One aggregate query gives the item count and totals for this journal; totFree
                ' values free quantity at MRP, so mrpall 50 with freeqty 2 adds 100.
                Dim strSQL As String = "SELECT COUNT(ItemID) as totCount,
                                        SUM(mrpall*totqty) as totMRP,
                                        SUM(NetAmt) as totAmount,
                                        SUM(billRate*qty) as totTrade,
                                        SUM(EDamt*qty) as totED,
                                        SUM(mrpall*freeqty) as totFree,
                                        SUM(TaxAmt) as totTax 
                                        FROM itemtran WHERE journalGUID=" & journalGUID.ToSave

                ' An aggregate without GROUP BY returns one row, so the loop reads it once. COUNT
                ' is never null, but each SUM is null when there are no item rows, hence the
                ' IsDBNull guards that leave the totals at 0.
                Using rsT As SqlClient.SqlDataReader = oSQL.Run.Reader(strSQL)
                    If rsT.HasRows Then
                        While rsT.Read
                            itemCount = rsT("totCount")
                            If Not IsDBNull(rsT.Item("totMRP")) Then totMRP = rsT.Item("totMRP")
                            If Not IsDBNull(rsT.Item("totAmount")) Then totAmount = rsT.Item("totAmount")
                            If Not IsDBNull(rsT.Item("totTrade")) Then totTrade = rsT.Item("totTrade")
                            If Not IsDBNull(rsT.Item("totED")) Then totED = rsT.Item("totED")
                            If Not IsDBNull(rsT.Item("totFree")) Then totFree = rsT.Item("totFree")
                            If Not IsDBNull(rsT.Item("totTax")) Then totTax = rsT.Item("totTax")
                        End While
                    End If
                End Using

                ' Discounts are taken on the rate net of EDamt, for example 10 percent on billRate
                ' 120, EDamt 20 and qty 3 gives 10 × 100 × 3 × 0.01 = 30; COALESCE returns 0 when
                ' no rows match.
                itemDisc = oSQL.Run.GetValue("SELECT COALESCE(SUM(idiscPercent*(billRate-EDamt)*qty*0.01),0) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave)
                tradeDisc = oSQL.Run.GetValue("SELECT COALESCE(SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01),0) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave)
                totDisc = itemDisc + tradeDisc
                Dim addLabel, lessLabel, adjLabel, sNote, remarks As String : addLabel = "Add" : lessLabel = "Less" : adjLabel = "" : sNote = "" : remarks = ""
                Dim adjAmt As Decimal : adjAmt = 0
                ' lastRecvDate defaults to the current time and lastRecvAmt to 0 when no earlier
                ' receipt or journal row is found.
                Dim lastRecvDate As Date : lastRecvDate = Now : Dim lastRecvAmt As Decimal : lastRecvAmt = 0 : Dim lastRecvNote As String : lastRecvNote = ""

                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        grossAmt = BsTran.Current("GrossAmt")
                        addAmt = BsTran.Current("AddAmt")
                        lessAmt = BsTran.Current("LessAmt")
                        roundOffAmt = BsTran.Current("RoundOffAmt")
                        custName = BsTran.Current("T1")
                        custAddress = BsTran.Current("T11")

                        ' The description columns are trimmed and prefixed with Add or Less for
                        ' the adjustment labels.
                        addLabel = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        lessLabel = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        adjLabel = BsTran.Current("AdjDescription").ToString.Trim

                        ' An empty AdjDescription becomes Adjustment; the Add and Less labels
                        ' already begin with their word, so the length test keeps them as built.
                        addLabel = IIf(addLabel.Length > 0, addLabel, "Add")
                        lessLabel = IIf(lessLabel.Length > 0, lessLabel, "Less")
                        adjLabel = IIf(adjLabel.Length > 0, adjLabel, "Adjustment")
                        adjAmt = BsTran.Current("AdjAmt")

                        remarks = BsMaster.Current("journal_remarks")
                        ' Takes the newest journal row for the same credit account whose
                        ' entryScreen is Receive or Journal, ordered by journal_dt descending, to
                        ' find the last receipt amount and note.
                        Using dtReceive As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                            If dtReceive.Rows.Count > 0 Then
                                ' journal_dt is read as text and converted back to a Date by
                                ' implicit conversion.
                                lastRecvDate = dtReceive.Rows(0).Item("journal_dt").ToString
                                lastRecvAmt = Val(dtReceive.Rows(0).Item("dr_amt").ToString)
                                lastRecvNote = dtReceive.Rows(0).Item("journal_remarks").ToString
                            End If
                        End Using
                    End If
                End If
                ' The party GSTN is read from the current item ledger row and decides the identity
                ' line printed in Title5.
                Dim partyGSTN As String = "" : If BsItemLedger.Count > 0 Then partyGSTN = BsItemLedger.Current("CrAcGSTN").ToString


                ' Second title row has two bold columns of widths 35 and 55: company name on the
                ' left, memo number and date on the right.
                Dim tTitle2 As tDosTbl = .GetClone(cP5C20CWS, "TITLE2", eHoriAlign.Left, eEscPrint.Normal)
                Dim cHead As tDosTbl = .GetClone(cP5C20CWS)
                Dim cHead2 As tDosTbl = .GetClone(cP5C20CWS)
                With tTitle2
                    .Cols.Add(cHead)
                    .Cols.Add(cHead2)

                    .Cols(0).SetColumnAttribs(35, False, 1)       '0 Name
                    .Cols(1).SetColumnAttribs(55, False, 1)       '1 Memo No & Date

                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Left

                    .Cols(0).Text = BusinessData.Options.Company.Name
                    .Cols(1).Text = "Memo No: " & voucherNo & " Date:" & voucherDate
                End With

                ' Two plain columns of widths 45 and 50 hold company address and customer details;
                ' Title4 and Title5 are cloned from this row so they keep the same columns and
                ' widths and only change text.
                Dim Title3 As tDosTbl = .GetClone(cP5C20CWS, "TITLE3", eHoriAlign.Left, eEscPrint.Normal)
                Dim cAdd11 As tDosTbl = .GetClone(cP5C20CWS)
                Dim cAdd12 As tDosTbl = .GetClone(cP5C20CWS)
                With Title3
                    .Cols.Add(cAdd11)
                    .Cols.Add(cAdd12)

                    .Cols(0).SetColumnAttribs(45, False, 1)       '0 Company
                    .Cols(1).SetColumnAttribs(50, False, 1)       '1 Party

                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal
                    .Cols(1).Align = eHoriAlign.Left

                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Customer: " & custName
                End With

                Dim Title4 As tDosTbl = .GetClone(Title3, "TITLE4", eHoriAlign.Left, eEscPrint.Normal)
                With Title4
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " & custAddress
                End With

                Dim Title5 As tDosTbl = .GetClone(Title3, "TITLE5", eHoriAlign.Left, eEscPrint.Normal)
                With Title5
                    .Cols(0).Text = BusinessData.Options.Company.tin & "  DL: " + BusinessData.Options.Company.dl_no

                    ' The trimmed value decides the label: 15 characters prints as GSTN, 10
                    ' characters as PAN, and any other length prints GSTN: N/A.
                    If Len(partyGSTN.ToString.Trim) = 15 Then                              'REGISTERED PARTY
                        .Cols(1).Text = "GSTN: " & partyGSTN
                    ElseIf Len(partyGSTN.ToString.Trim) = 10 Then                          'UNREGISTERED PARTY
                        .Cols(1).Text = "PAN : " & partyGSTN
                    Else
                        .Cols(1).Text = "GSTN: N/A"
                    End If
                End With

                ' Title rows go into the body in this order, ahead of the column header.
                .ToTable(tTitle1)
                .ToTable(tTitle2)
                .ToTable(Title3)
                .ToTable(Title4)
                .ToTable(Title5)

                ' These header captions are later reused as per-row text buffers inside the item
                ' loop.
                Dim colQty, colFree, colDesc, colMfg, colExp, colBatch, colHsn, colMrp As String
                colQty = "Qty"      '0
                colFree = "Fr."      '1
                colDesc = "Description & Pack"       '2
                colMfg = "MFG"      '3
                colExp = "Exp"      '4
                colBatch = "Batch"    '5
                colHsn = "HSN"      '6
                colMrp = "MRP"      '7
                Dim colNett As String
                colNett = "Nett"      '8
                Dim colAmount As String
                colAmount = "Amount"      '9

                ' A separator line is placed above and below the column header row.
                Dim LineV As tDosTbl = .GetLine        '0 Line
                Dim cP5C20CL As tDosTbl = .GetClone(cP5C20CWS)
                With cP5C20CL
                    .Cols.Add(.GetNew) 'Qty
                    .Cols.Add(.GetNew) 'Fr
                    .Cols.Add(.GetNew) 'Name & Pack
                    .Cols.Add(.GetNew) 'MFG
                    .Cols.Add(.GetNew) 'Exp
                    .Cols.Add(.GetNew) 'Batch
                    .Cols.Add(.GetNew) 'HSN
                    .Cols.Add(.GetNew) 'MRP
                    .Cols.Add(.GetNew) 'Nett
                    .Cols.Add(.GetNew) 'Amount
                    ' Column widths add up to 94 characters: 8, 5, 27, 4, 6, 12, 5, 8, 9 and 10.
                    .Cols(0).SetColumnAttribs(8, False, 1)   'Qty
                    .Cols(1).SetColumnAttribs(5, False, 1)   'Fr
                    .Cols(2).SetColumnAttribs(27, False, 1)        'Name
                    .Cols(3).SetColumnAttribs(4, False, 1)   'MFG
                    .Cols(4).SetColumnAttribs(6, True, 1)   'Exp
                    .Cols(5).SetColumnAttribs(12, True, 1)   'Batch
                    .Cols(6).SetColumnAttribs(5, True, 1)   'Hsn
                    .Cols(7).SetColumnAttribs(8, True, 1)  'MRP
                    .Cols(8).SetColumnAttribs(9, True, 1)  'Nett
                    .Cols(9).SetColumnAttribs(10, True, 1) 'Amount

                    .Cols(0).Text = colQty
                    .Cols(1).Text = colFree

                    .Cols(2).Text = colDesc
                    .Cols(3).Text = colMfg

                    .Cols(4).Text = colExp
                    .Cols(5).Text = colBatch
                    .Cols(6).Text = colHsn
                    .Cols(7).Text = colMrp
                    .Cols(8).Text = colNett
                    .Cols(9).Text = colAmount
                End With

                .ToTable(LineV)
                .ToTable(cP5C20CL)
                .ToTable(LineV)

                ' The repeat list holds the first four title rows, the separator lines and the
                ' column header; Title5 is left out of it.
                .ToRepeat(tTitle1)
                .ToRepeat(tTitle2)
                .ToRepeat(Title3)
                .ToRepeat(Title4)
                .ToRepeat(LineV)
                .ToRepeat(cP5C20CL)
                .ToRepeat(LineV)

                Dim rowNo As Integer = 0
                ' Iterates every row of the DataTable behind BsItemLedger, not only its current
                ' row, through late binding on DataSource.Rows.
                For Each row As DataRow In BsItemLedger.DataSource.Rows
                    ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                    ' "ABC" and a gap stays before the next column.
                    If Len(row("MFG").ToString) > 3 Then colMfg = row("MFG").ToString.Substring(0, 3) Else colMfg = row("MFG").ToString
                    ' Only the last 9 characters of the batch are kept, so "ABCDEFGHIJK" prints as
                    ' "CDEFGHIJK".
                    colBatch = Microsoft.VisualBasic.Right(row("mybatch").ToString, 9)
                    ' An empty expiry prints blank; otherwise it is shown as month and two-digit
                    ' year.
                    If row("expdt").ToString <> "" Then colExp = CDate(row("expdt")).ToString("MM/yy") Else colExp = ""
                    ' Names longer than 25 characters are cut to 25 to fit the 27-wide description
                    ' column.
                    If Len(row("nm").ToString) > 25 Then colDesc = row("nm").ToString.Substring(0, 25) Else colDesc = row("nm").ToString
                    colQty = .Tools.FormatDec(CDec(row("qty")), 1)

                    ' Free quantity prints blank unless positive; quantities are shown with one
                    ' decimal place.
                    If row("freeqty") > 0 Then colFree = .Tools.FormatDec(CDec(row("freeqty")), 1) Else colFree = ""
                    ' HSN codes longer than 4 characters keep only their first 4.
                    If Len(row("hsn").ToString.Trim) > 4 Then colHsn = row("hsn").ToString.Substring(0, 4) Else colHsn = row("hsn").ToString
                    colMrp = .Tools.FormatDec(CDec(row("mrpall")), 2)

                    ' Nett is the amount per unit including free units, so NetAmt 300 with qty 10
                    ' and freeqty 2 gives 25.00; when either is not positive it prints 0 and no
                    ' division occurs.
                    If row("NetAmt") > 0 And (row("qty") + row("freeqty")) > 0 Then colNett = .Tools.FormatDec(CDec(row("NetAmt") / (row("qty") + row("freeqty"))), 2) Else colNett = "0"
                    colAmount = .Tools.FormatDec(CDec(row("NetAmt")), 2)

                    With cP5C20CL
                        .Cols(0).Text = colQty
                        .Cols(1).Text = colFree
                        .Cols(2).Text = colDesc
                        .Cols(3).Text = colMfg
                        .Cols(4).Text = colExp
                        .Cols(5).Text = colBatch
                        .Cols(6).Text = colHsn
                        .Cols(7).Text = colMrp
                        .Cols(8).Text = colNett
                        .Cols(9).Text = colAmount
                    End With
                    ' The same header row object is refilled with this item's texts and passed to
                    ' ToTable once per item.
                    .ToTable(cP5C20CL)
                Next
                ' Summary band rows follow the item rows, starting with a separator line.
                .ToSummaryBand(.GetLine)

                Dim totalsRow As tDosTbl = .GetNew
                With totalsRow
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    ' Totals row widths add up to 95: item count, rounding and amount, each with
                    ' its label.
                    .Cols(0).SetColumnAttribs(10, True, 1)     '0 Item Count Label
                    .Cols(1).SetColumnAttribs(5, True, 1)     '1 Item Count
                    .Cols(2).SetColumnAttribs(15, True, 1)     '2 Blank
                    .Cols(3).SetColumnAttribs(10, True, 1)  '3 Rounding Label
                    .Cols(4).SetColumnAttribs(10, True, 1)  '4 Rounding Value
                    .Cols(5).SetColumnAttribs(35, True, 1)  '5 Amount Label
                    .Cols(6).SetColumnAttribs(10, True, 1)  '6 Amount Value


                    .Cols(0).Text = "TotalItem"
                    ' The item count comes from the SQL COUNT over itemtran, not from the rows
                    ' printed in the loop.
                    .Cols(1).Text = .FormatDec(itemCount, 0)
                    .Cols(2).Text = " "
                    .Cols(3).Text = "Rounded"
                    .Cols(4).Text = .FormatDec(roundOffAmt, 2)
                    .Cols(5).Text = "Amount"
                    ' This amount is the SUM of NetAmt from the item query, while the NET line
                    ' below uses GrossAmt from the transaction row.
                    .Cols(6).Text = .FormatDec(totAmount, 2)
                End With

                .ToSummaryBand(totalsRow)
                .ToSummaryBand(.GetLine)

                Dim netRow As tDosTbl = .GetNew
                With netRow
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    ' Widths 58, 27 and 10 put the amount in words on the left and the net figure
                    ' at the right edge.
                    .Cols(0).SetColumnAttribs(58, False, 1)     '0 Amount In Words
                    .Cols(1).SetColumnAttribs(27, True, 1)        '1
                    .Cols(2).SetColumnAttribs(10, True, 1)  '2

                    ' grossAmt is spelled out in words through NumSpell after a Val and CDec round
                    ' trip.
                    .Cols(0).Text = .NumSpell(CDec(Val(grossAmt)))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(grossAmt, 2)
                End With
                .ToSummaryBand(netRow)

                ' netRow is reused for a second summary line with the same widths, now showing the
                ' bill reference alone.
                With netRow
                    .Cols(0).Text = BillRef.ToString
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With

                .ToSummaryBand(netRow)

                Dim remarksRow As tDosTbl = .GetNew
                With remarksRow
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(60, True, 1)    '0
                    .Cols(1).SetColumnAttribs(35, True, 1)       '1
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & remarks
                    ' Each branch replaces the remarks text set above: a non-empty billRemarks
                    ' option is appended directly after Hisab EBA, otherwise the last receipt note
                    ' is added only when that receipt's amount is positive.
                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks
                    Else
                        If lastRecvAmt > 0 Then
                            .Cols(0).Text = "Hisab EBA: " & lastRecvNote
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If
                    ' Right column carries the signing line with the company name.
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(remarksRow)

                ' A two-column empty row with widths 55 and 40 is added twice to leave blank lines
                ' at the foot.
                Dim blankRow As tDosTbl = .GetNew
                With blankRow
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(55, True, 1)    '0
                    .Cols(1).SetColumnAttribs(40, True, 1)       '1
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(blankRow)

                .ToSummaryBand(blankRow)
                ' TableStop ends the table after the last summary row.
                .TableStop()

            End With

        Catch ex As Exception
            ' Any exception in building the report is shown through ShowError and not rethrown, so
            ' the caller returns normally.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
