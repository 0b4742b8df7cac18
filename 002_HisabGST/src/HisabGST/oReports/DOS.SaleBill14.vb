' Prints a non-GST sale memo for one journal on a fixed-pitch character page using DosTable. The
' header comes from company options and from the current rows of the three binding sources. One
' line is printed for each row of the item ledger's data table. The summary band shows totals and
' charges taken from SQL aggregates over itemtran and from the transaction row, then the net
' amount in words, balance or remarks text, and the signature caption. The order of the ToTable
' and ToSummaryBand calls is the print order, and the header and column-heading rows are also
' passed to ToRepeat. Any exception is handed to ShowError, and output stops at that point.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class DOS

#Region "BILL"

    ''' <summary>
    ''' journalID names the DosTable and filters every itemtran query. BsMaster's current row gives
    ''' the party account (CrAccID), amount, voucher number, date and remarks. BsTran's current row
    ''' gives the tail amounts and charge descriptions. BsItemLedger must have a current row,
    ''' because OtherState, RegNo and CrAcGSTN are read from it without a check. Its DataSource is
    ''' used late-bound as a table of item rows.
    ''' </summary>
    Public Sub SaleBill14(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)

        ' A failed query, a DBNull cast or a missing column jumps to the Catch block, so TableStop
        ' is never reached and the later bands are not added.
        Try

            Dim eRepo As eRepoStatus = eRepoStatus.NA
            Dim PgOpt As New tPgSettings
            With PgOpt
                ' Most rows built below are 95 character columns wide, for example the item row
                ' with 45+10*5. The company/memo row is 90 wide.
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With
            ' The journal number, as text, is the table's name. Printing is at 12 characters per
            ' inch.
            Dim DOT As New DosTable(journalID.ToString, PgOpt, eDotPitch.CPI12, , 0)

            With DOT
                .ShowMarginBoundsInPreview = True

                'Templates with common layout settings
                Dim RowTemp As tDosTbl = .GetNew
                RowTemp.Text = "Row Template"
                ' The Left alignment passed to GetClone is replaced at once by Center. The title
                ' is printed enlarged.
                Dim TITLE1 As tDosTbl = .GetClone(RowTemp, " NON GST INVOICE ", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
                With TITLE1
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Enlarged
                    .SkipFullCompress = True
                End With
                ' An empty centred row, which prints as a blank line under the title.
                Dim TITLE11 As tDosTbl = .GetClone(RowTemp, "", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
                With TITLE11
                    .Align = eHoriAlign.Center
                    .SkipFullCompress = True
                End With

                Dim CrGrBal As Boolean = False
                Dim AmtRoundedForGst As Decimal = 0
                Dim PONumber As String = ""
                Dim PODate As String = ""
                Dim DueDate As String = ""
                Dim creditDays As Integer = 0
                ' N1 for the party account is passed through Val, then CInt, so a null, empty or
                ' non-numeric value gives 0 credit days. The due date is the journal date plus
                ' that many days, for example plus 30 when N1 holds 30.
                creditDays = CInt(Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString))))
                ' With no master rows, the memo number and date in the header stay empty strings.
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        AmtRoundedForGst = BsMaster.Current("dr_amt")
                        PONumber = BsMaster.Current("voucher_id")
                        PODate = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                        DueDate = .Tools.DateAny(DateAdd(DateInterval.Day, creditDays, CDate(BsMaster.Current("journal_dt"))))
                    End If
                End If

                Dim RegNo As String = ""
                Dim DispatchInfo As String = ""
                Dim TailValue1 As Decimal = 0
                Dim TailValue2 As Decimal = 0
                Dim TailValue3 As Decimal = 0
                Dim TailValue4 As Decimal = 0

                Dim TailName As String = ""
                Dim TailAddress As String = ""

                Dim totItem As Integer = 0
                Dim totMRP As Decimal = 0
                Dim totAmount As Decimal = 0
                Dim totTrade As Decimal = 0
                Dim totED As Decimal = 0
                Dim TotFree As Decimal = 0
                Dim totIDisc As Decimal = 0
                Dim totTDDisc As Decimal = 0
                Dim totDisc As Decimal = 0
                Dim totTax As Decimal = 0

                ' OtherState must convert to Boolean. A DBNull here throws and goes to the Catch
                ' block.
                CrGrBal = CBool(BsItemLedger.Current("OtherState"))
                RegNo = BsItemLedger.Current("RegNo").ToString
                ' A single aggregate row: the item count, MRP weighted by the total quantity, net
                ' amount, bill-rate value, ED value, the MRP value of free quantity, and tax. All
                ' of it is limited to this journal.
                Dim sqlItem As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                ' An aggregate query returns one row. When the journal has no itemtran rows, the
                ' SUM columns come back NULL and the CDec calls raise an exception, which goes to
                ' the Catch block.
                Using Rs As SqlClient.SqlDataReader = oSQL.Run.Reader(sqlItem, eConnString.BussinessOrData)
                    If Rs.HasRows = True Then
                        Do While Rs.Read
                            totItem = CInt(Rs("totCount"))
                            totMRP = CDec(Rs("totMRP"))
                            totAmount = CDec(Rs("totAmount"))
                            totTrade = CDec(Rs("totTrade"))
                            totED = CDec(Rs("totED"))
                            TotFree = CDec(Rs("totFree"))
                            totTax = CDec(Rs("totTax"))
                        Loop
                    End If
                End Using
                ' Item discount per row is the percent of (billRate minus EDamt) times qty,
                ' divided by 100. For example, 10% with billRate 110, EDamt 10 and qty 2 gives
                ' 10*100*2*0.01 = 20.
                totIDisc = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totTDDisc = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totDisc = CDec(totIDisc) + CDec(totTDDisc)
                ' These defaults stay in effect when BsTran is Nothing or empty. In that case the
                ' summary shows plain "Add", "Less" and an empty adjustment label.
                Dim ChargeAdd As String = "Add"
                Dim ChargeLess As String = "Less"
                Dim ChargeAdj As String = ""

                Dim RouteName As String = ""
                Dim BottomInfo As String = ""
                Dim PartyPendingAmount As Decimal = 0
                Dim PartyLastPaymentDate As DateTime = Now
                Dim PartyLastPaymentAmount As Decimal = 0
                Dim PartyLastPaymentRemarks As String = ""

                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        TailValue1 = BsTran.Current("GrossAmt")
                        TailValue2 = BsTran.Current("AddAmt")
                        TailValue3 = BsTran.Current("LessAmt")
                        TailValue4 = BsTran.Current("RoundOffAmt")
                        TailName = BsTran.Current("T1")
                        TailAddress = BsTran.Current("T11")
                        ' The description is appended after "Add ", so "Freight" becomes "Add
                        ' Freight". A blank description leaves "Add " with a trailing space.
                        ChargeAdd = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        ChargeLess = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        ChargeAdj = BsTran.Current("AdjDescription").ToString.Trim
                        ChargeAdd = IIf(ChargeAdd.Length > 0, ChargeAdd, "Add")
                        ChargeLess = IIf(ChargeLess.Length > 0, ChargeLess, "Less")
                        ' A blank AdjDescription falls back to the label "Adjustment", which is
                        ' printed in SumRow3 beside AdjAmt.
                        ChargeAdj = IIf(ChargeAdj.Length > 0, ChargeAdj, "Adjustment")

                        PartyPendingAmount = CDec(BsTran.Current("AdjAmt"))
                        ' RouteName and BottomInfo are only filled inside this branch. Without
                        ' transaction rows, the customer line ends in " []" and no remarks are
                        ' printed.
                        RouteName = BsItemLedger.Current("RouteName")
                        BottomInfo = BsMaster.Current("journal_remarks")
                        'Last payment 
                        Using dt As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dt.Rows.Count > 0 Then
                                ' The date goes through ToString and then CDate, so it depends on
                                ' the current culture reading back its own format.
                                PartyLastPaymentDate = CDate(dt.Rows(0)("journal_dt").ToString)
                                ' Val turns a non-numeric amount into 0. A zero amount later
                                ' suppresses the last-payment text in SumRow5.
                                PartyLastPaymentAmount = Val(dt.Rows(0)("dr_amt").ToString)
                                PartyLastPaymentRemarks = dt.Rows(0)("journal_remarks").ToString
                            End If
                        End Using

                    End If
                End If
                Dim CrGstn As String = ""
                CrGstn = BsItemLedger.Current("CrAcGSTN").ToString
                ' A bold row with the company name in the left 45 columns and "Memo No: ...
                ' Date:..." in the right 45.
                Dim TitleGSTTaxable As tDosTbl = .GetClone(RowTemp, "TITLE2", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
                Dim TitleRegNoCrGST As tDosTbl = .GetClone(RowTemp)
                Dim TitleRegNoRateMRP As tDosTbl = .GetClone(RowTemp)
                With TitleGSTTaxable
                    .Cols.Add(TitleRegNoCrGST)
                    .Cols.Add(TitleRegNoRateMRP)
                    .Cols(0).SetColumnAttribs(45, bRight:=False)
                    .Cols(1).SetColumnAttribs(45, bRight:=False)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Name
                    .Cols(1).Text = "Memo No: " & PONumber & " Date:" & PODate
                End With
                ' Company Address1 sits on the left (45 columns). Customer name and route sit on
                ' the right (50 columns). The next rows are cloned from this one, so they keep
                ' both widths and change only the texts.
                Dim TitleGSTTotalValue As tDosTbl = .GetClone(RowTemp, "TITLE3", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
                Dim TitleGSTTax As tDosTbl = .GetClone(RowTemp)
                Dim TitleNetPayable As tDosTbl = .GetClone(RowTemp)
                With TitleGSTTotalValue
                    .Cols.Add(TitleGSTTax)
                    .Cols.Add(TitleNetPayable)
                    .Cols(0).SetColumnAttribs(45, bRight:=False)
                    .Cols(1).SetColumnAttribs(50, bRight:=False)
                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal

                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Customer: " & TailName & " [" & RouteName & "]"
                End With

                Dim TitleGSTTotalNetAmt1 As tDosTbl = .GetClone(TitleGSTTotalValue, "TITLE4", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
                With TitleGSTTotalNetAmt1
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " & TailAddress
                End With

                Dim TitleGSTTotalNetAmt2 As tDosTbl = .GetClone(TitleGSTTotalValue, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
                With TitleGSTTotalNetAmt2
                    .Cols(0).Text = BusinessData.Options.Company.tin
                    ' The trimmed party tax id picks the label: 15 characters print as GSTN, 10 as
                    ' PAN, and any other length, including empty, as "GSTN : N/A".
                    If Len(CrGstn.ToString.Trim) = 15 Then
                        .Cols(1).Text = "GSTN : " & CrGstn
                    ElseIf Len(CrGstn.ToString.Trim) = 10 Then
                        .Cols(1).Text = "PAN : " & CrGstn
                    Else
                        .Cols(1).Text = "GSTN : N/A"
                    End If
                End With

                ' The left column holds the company's DL number and the right column the party's
                ' RegNo, each prefixed "DL : ".
                Dim TitleGSTTotalTax1 As tDosTbl = .GetClone(TitleGSTTotalValue, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
                With TitleGSTTotalTax1
                    .Cols(0).Text = "DL : " & BusinessData.Options.Company.dl_no
                    .Cols(1).Text = "DL : " & RegNo
                End With


                ' Header print order: title, blank line, name/memo, address/customer,
                ' address2/party address, then the DL row.
                .ToTable(TITLE1) : .ToTable(TITLE11) : .ToTable(TitleGSTTaxable) : .ToTable(TitleGSTTotalValue) : .ToTable(TitleGSTTotalNetAmt1) : .ToTable(TitleGSTTotalTax1)

                ' These strings are the column headings first. Inside the loop they are reused to
                ' hold each item's values.
                Dim RowDescr As String = "Description & Pack"
                Dim RowMRP As String = "MRP"
                Dim RowQty As String = "Qty"
                Dim RowFree As String = "Fr."
                Dim RowNett As String = "Nett"
                Dim RowAmt As String = "Amount"

                Dim TL As tDosTbl = .GetLine
                Dim TR As tDosTbl = .GetClone(RowTemp)
                ' Six columns: description left-aligned in 45, then five right-aligned columns of
                ' 10, for 95 in total.
                With TR
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(45, bRight:=False)
                    .Cols(1).SetColumnAttribs(10, bRight:=True)
                    .Cols(2).SetColumnAttribs(10, bRight:=True)
                    .Cols(3).SetColumnAttribs(10, bRight:=True)
                    .Cols(4).SetColumnAttribs(10, bRight:=True)
                    .Cols(5).SetColumnAttribs(10, bRight:=True)

                    .Cols(0).Text = RowDescr
                    .Cols(1).Text = RowMRP
                    .Cols(2).Text = RowQty
                    .Cols(3).Text = RowFree
                    .Cols(4).Text = RowNett
                    .Cols(5).Text = RowAmt
                End With


                ' The heading row is framed by a rule above and below.
                .ToTable(TL) : .ToTable(TR) : .ToTable(TL)
                ' The repeat set holds the title, name/memo and both address rows, plus the framed
                ' heading. The blank line and the DL row are not in it.
                .ToRepeat(TITLE1) : .ToRepeat(TitleGSTTaxable) : .ToRepeat(TitleGSTTotalValue) : .ToRepeat(TitleGSTTotalNetAmt1)
                .ToRepeat(TL) : .ToRepeat(TR) : .ToRepeat(TL)


                Dim c As Integer = 0

                ' Every row of the underlying table is printed, not only the binding source's
                ' current row. TR is the heading row object and is filled again for each item.
                For Each dr As DataRow In BsItemLedger.DataSource.Rows

                    ' A row with non-blank remarks prints its description and MRP in bold. The
                    ' else branch resets both columns to Normal, because TR is shared and the bold
                    ' setting would otherwise stay on for later rows.
                    If dr("remarks").ToString.Trim.Length > 0 Then
                        TR.Cols(0).EscCode = eEscPrint.Bold
                        TR.Cols(1).EscCode = eEscPrint.Bold
                    Else
                        TR.Cols(0).EscCode = eEscPrint.Normal
                        TR.Cols(1).EscCode = eEscPrint.Normal
                    End If

                    'Prepare Data
                    If dr("nm").ToString.Length > 40 Then
                        RowDescr = dr("nm").ToString.Substring(0, 39)
                    Else
                        RowDescr = dr("nm").ToString
                    End If

                    ' MRP is shown to 2 decimals, quantity to 1.
                    RowMRP = .Tools.FormatDec(CDec(dr("mrpall")), 2)
                    RowQty = .Tools.FormatDec(CDec(dr("qty")), 1)
                    ' Free quantity is left blank when it is zero or negative.
                    If dr("freeqty") > 0 Then
                        RowFree = .Tools.FormatDec(CDec(dr("freeqty")), 1)
                    Else
                        RowFree = ""
                    End If
                    ' Nett is the rate per unit including free goods. For example, NetAmt 200 with
                    ' qty 8 and freeqty 2 gives 200/10 = 20.00. The guard avoids dividing by zero
                    ' and shows "0" when the amount or the total units are not positive.
                    If (dr("NetAmt")) > 0 And (dr("qty") + dr("freeqty")) > 0 Then
                        RowNett = .Tools.FormatDec((dr("NetAmt")) / (dr("qty") + dr("freeqty")), 2)
                    Else
                        RowNett = "0"
                    End If
                    RowAmt = .Tools.FormatDec(CDec(dr("NetAmt")), 2)

                    'Fill Data
                    With TR
                        .Cols(0).Text = RowDescr
                        .Cols(1).Text = RowMRP
                        .Cols(2).Text = RowQty
                        .Cols(3).Text = RowFree
                        .Cols(4).Text = RowNett
                        .Cols(5).Text = RowAmt
                    End With

                    'Push Data Row to Table
                    .ToTable(TR)

                Next

                'SUMMARY

                .ToSummaryBand(.GetLine)

                ' Seven right-aligned columns: five of 10, one of 35 and one of 10, so 95 wide.
                ' The first push prints labels with the total net amount. The same object is then
                ' refilled and pushed again with the item count and the Add charge.
                Dim SumRow1 As tDosTbl = .GetNew
                With SumRow1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(10, bRight:=True)
                    .Cols(1).SetColumnAttribs(10, bRight:=True)
                    .Cols(2).SetColumnAttribs(10, bRight:=True)
                    .Cols(3).SetColumnAttribs(10, bRight:=True)
                    .Cols(4).SetColumnAttribs(10, bRight:=True)
                    .Cols(5).SetColumnAttribs(35, bRight:=True)
                    .Cols(6).SetColumnAttribs(10, bRight:=True)

                    .Cols(0).Text = "TotalItem"
                    .Cols(1).Text = ""
                    If CrGrBal = False Then
                        .Cols(2).Text = ""
                        .Cols(3).Text = ""
                    Else
                        .Cols(2).Text = ""
                        .Cols(3).Text = ""
                    End If
                    .Cols(4).Text = ""
                    .Cols(5).Text = "Amount"
                    .Cols(6).Text = .FormatDec(totAmount, 2)

                End With
                .ToSummaryBand(SumRow1)

                With SumRow1
                    ' The item count prints under the "TotalItem" label from the previous line.
                    .Cols(0).Text = .FormatDec(totItem, 0)
                    .Cols(1).Text = ""

                    If CrGrBal = False Then
                        .Cols(2).Text = ""
                        .Cols(3).Text = ""
                    Else
                        .Cols(2).Text = ""
                        .Cols(3).Text = ""
                    End If
                    .Cols(4).Text = ""
                    .Cols(5).Text = ChargeAdd
                    .Cols(6).Text = .FormatDec(TailValue2, 2)

                End With
                .ToSummaryBand(SumRow1)


                ' Column widths 20+10+20+10+25+10 = 95. This row shows the MRP value of free goods
                ' and the Less charge with its amount.
                Dim SumRow2 As tDosTbl = .GetNew
                With SumRow2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(20, bRight:=True)
                    .Cols(1).SetColumnAttribs(10, bRight:=True)
                    .Cols(2).SetColumnAttribs(20, bRight:=True)
                    .Cols(3).SetColumnAttribs(10, bRight:=True)
                    .Cols(4).SetColumnAttribs(25, bRight:=True)
                    .Cols(5).SetColumnAttribs(10, bRight:=True)
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""

                    .Cols(2).Text = "Free"
                    .Cols(3).Text = .FormatDec(TotFree, 2)
                    .Cols(4).Text = ChargeLess
                    .Cols(5).Text = .FormatDec(TailValue3, 2)

                End With
                .ToSummaryBand(SumRow2)


                ' Column widths 50+10+25+10 = 95. This row shows the adjustment label with AdjAmt,
                ' and the round-off amount.
                Dim SumRow3 As tDosTbl = .GetNew
                With SumRow3
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(50, bRight:=True)
                    .Cols(1).SetColumnAttribs(10, bRight:=True)
                    .Cols(2).SetColumnAttribs(25, bRight:=True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(0).Text = ChargeAdj
                    .Cols(1).Text = .FormatDec(PartyPendingAmount, 2)
                    .Cols(2).Text = "Rounded"
                    .Cols(3).Text = .FormatDec(TailValue4, 2)

                End With
                .ToSummaryBand(SumRow3)

                .ToSummaryBand(.GetLine)
                ' The net amount is GrossAmt from the transaction row. It is spelled out by
                ' NumSpell in the left 58 columns and printed as a figure at the right.
                Dim SumRow4 As tDosTbl = .GetNew
                With SumRow4
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(58, bRight:=False)
                    .Cols(1).SetColumnAttribs(27, bRight:=True)
                    .Cols(2).SetColumnAttribs(10, bRight:=True)
                    .Cols(0).Text = .NumSpell(Val(TailValue1))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(TailValue1, 2)
                End With
                .ToSummaryBand(SumRow4)

                ' SumRow4 is reused for a second line: balance and/or journal remarks in the left
                ' column, with the other two columns cleared.
                With SumRow4
                    'Show PartyBalance if here
                    If oOPTION1.PrintBalanceOnBill Then
                        Dim TrAmt As Decimal = 0
                        TrAmt = CDec(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData))
                        If IsDBNull(TrAmt) Then
                        Else
                            If TrAmt <> 0 Then
                                TrAmt = CDec(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData))
                            Else
                                TrAmt = 0
                            End If
                        End If

                        ' If the balance is zero and there are no remarks, none of these three
                        ' lines applies and column 0 stays cleared.
                        .Cols(0).Text = ""
                        ' For example, a balance of 1500.50 with remarks "Paid cash" prints "Last
                        ' ledger Balance is 1500.50 :: Paid cash". The number uses
                        ' Decimal.ToString in the current culture.
                        If TrAmt = 0 And Len(BottomInfo) > 0 Then .Cols(0).Text = BottomInfo
                        If Len(BottomInfo) = 0 And TrAmt <> 0 Then .Cols(0).Text = "Last ledger Balance is " & TrAmt.ToString
                        If TrAmt <> 0 And Len(BottomInfo) > 0 Then .Cols(0).Text = "Last ledger Balance is " & TrAmt.ToString & " :: " & BottomInfo
                    Else
                        ' With the option off, only the journal remarks appear, or nothing.
                        If Len(BottomInfo) > 0 Then .Cols(0).Text = BottomInfo Else .Cols(0).Text = ""
                    End If
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With
                .ToSummaryBand(SumRow4)

                ' The left 60 columns hold the remarks text, left-aligned. The right 35 hold the
                ' "For " plus company name caption.
                Dim SumRow5 As tDosTbl = .GetNew
                With SumRow5
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(60, bRight:=True)
                    .Cols(1).SetColumnAttribs(35, bRight:=True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & BottomInfo
                    ' A non-empty billRemarks option wins and is appended straight after the fixed
                    ' prefix with no separator. Otherwise, a positive last payment adds its
                    ' amount, its date in dd-MM-yyyy form and its remarks. With neither, the
                    ' prefix prints alone.
                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks
                    Else
                        If PartyLastPaymentAmount > 0 Then .Cols(0).Text = "Hisab EBA" & ": Last payment received Rs " & PartyLastPaymentAmount.ToString & "  Date : " & PartyLastPaymentDate.ToString("dd-MM-yyyy") & " " & PartyLastPaymentRemarks Else .Cols(0).Text = "Hisab EBA"
                    End If
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With

                .ToSummaryBand(SumRow5)

                ' Two empty columns (55+40). The row is pushed twice, adding two blank lines after
                ' the signature caption.
                Dim SumRow6 As tDosTbl = .GetNew
                With SumRow6
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(55, bRight:=True)
                    .Cols(1).SetColumnAttribs(40, bRight:=True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(SumRow6)

                .ToSummaryBand(SumRow6)

                ' Ends the DosTable output after every band has been added. It is only reached
                ' when nothing above threw.
                .TableStop()

            End With
        Catch ex As Exception
            ' Every failure in the method ends here. The error is shown to the user and is not
            ' rethrown.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

#End Region

End Class
End Namespace
