' Prints one sales journal as a fixed-width tax invoice on the dot-matrix bill layout. Header
' figures come from the current rows of the three BindingSources, and item totals, discounts, the
' last receipt and the ledger balance come from SQL lookups. The code then builds stacked text
' tables, each 95 characters wide. It adds the header tables and registers them with ToRepeat,
' writes one row per item by reusing a single column table, then adds the summary bands and calls
' TableStop. Any exception raised along the way is passed to clsCommon.ShowError instead of being
' rethrown.
Imports HisabGST.HisabError
Imports HisabSys
Imports HisabSys.Reports
Imports System.Data.SqlClient
Namespace HisabGST.oReports
Partial Public Class DOS
#Region "SalesReports"
    Public Sub SaleBill6(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
        Try
            ' Page setup: bill paper, no top margin and 20 on the other sides, and automatic page
            ' numbers switched off. The prefix and alignment still set here have no effect while
            ' SwithOn is False.
            Dim rptStatus As eRepoStatus = eRepoStatus.NA : Dim page As New Reports.tPgSettings : With page
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo : .SwithOn = False : .Prefix = "Page - " : .Align = eAutoPgnoAlign.BottomRight : End With
            End With : Dim report As New DosTable(journalID.ToString, page, eDotPitch.Cpi12) : With report
                .ShowMarginBoundsInPreview = True
                ' Blank template row; every header and content table below is cloned from it so
                ' they share its base settings.
                Dim tblPrintSettings As tDosTbl = .GetNew : With tblPrintSettings
                    .Text = "Row Template"
                End With
                Dim tblTitle1 As tDosTbl = .GetClone(tblPrintSettings, " TAX INVOICE ") : With tblTitle1
                    .Align = eHoriAlign.Center : .EscCode = eEscPrint.Bold : .SkipFullCompress = True
                End With
                Dim isOtherState As Boolean = False : Dim crAmount As Decimal = 0.0 : Dim v_id As String = "" : Dim v_dt As String = "" : Dim due_dt As String = ""
                Dim crdays As Integer = 0
                ' Credit days come from the N1 field of the customer's accDetails row. Val turns a
                ' missing or non-numeric value into 0, which makes the due date equal to the
                ' voucher date.
                crdays = Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        crAmount = BsMaster.Current("dr_amt") : v_id = BsMaster.Current("voucher_id") : v_dt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        ' Due date is the journal date plus the credit days, e.g. the 1st of a
                        ' month plus 30 days prints as the 31st.
                        due_dt = .Tools.DateAny(DateAdd(DateInterval.Day, crdays, BsMaster.Current("journal_dt")))
                    End If
                End If
                Dim CrDrNo As String = "" : Dim Taluka As String = ""
                Dim invGrossamt As Decimal = 0.0, invAddamt As Decimal = 0.0, invLessamt As Decimal = 0.0, invRoundoffamt As Decimal = 0.0
                Dim AreaName As String = "" : Dim Address As String = ""
                Dim TotalCount As Integer = 0
                Dim totalMRP As Decimal = 0.0, totalTrade As Decimal = 0.0, TotEDDiscount As Decimal = 0.0, totalFree As Decimal = 0.0, TotOtherDiscount As Decimal = 0.0, TotTradeDiscount As Decimal = 0.0, TotalDiscount As Decimal = 0.0, pblTotalTax As Decimal = 0.0, pblAmt As Decimal = 0.0
                ' Only the current item-ledger row supplies the other-state flag and the
                ' registration number, even though the item loop later walks every row.
                isOtherState = BsItemLedger.Current("OtherState")
                CrDrNo = BsItemLedger.Current("RegNo").ToString
                ' One aggregate pass over itemtran for this journal gives the item count, total
                ' MRP including free quantity, net amount, trade value, ED, free-goods MRP value
                ' and tax. The While loop reads the single aggregate row.
                Dim strSQL As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                Using rdr As SqlDataReader = oSQL.Run.Reader(strSQL, eConnString.BussinessOrData)
                    If rdr.HasRows Then
                        While rdr.Read()
                            TotalCount = rdr("totCount") : totalMRP = rdr("totMRP") : pblAmt = rdr("totAmount") : totalTrade = rdr("totTrade")
                            TotEDDiscount = rdr("totED") : totalFree = rdr("totFree") : pblTotalTax = rdr("totTax")
                        End While
                    End If
                End Using
                ' Item discount is computed on the rate net of ED, e.g. 5% on billRate 100, EDamt
                ' 10 and qty 2 gives 5*90*2*0.01 = 9.
                TotOtherDiscount = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                TotTradeDiscount = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                TotalDiscount = TotOtherDiscount + TotTradeDiscount
                Dim pblAddDesc As String = "Add", pblLessDesc As String = "Less", pblAdjDesc As String = "", pblAreaName As String = "", pblLedgerRem As String = ""
                Dim pblAdjAmt As Decimal = 0.0, pblPrvJrnDate As Date = Now, pblLastPayed As Decimal = 0.0, pblPrevBillRemark As String = ""
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        invGrossamt = BsTran.Current("GrossAmt") : invAddamt = BsTran.Current("AddAmt") : invLessamt = BsTran.Current("LessAmt") : invRoundoffamt = BsTran.Current("RoundOffAmt")
                        AreaName = BsTran.Current("T1") : Address = BsTran.Current("T11")
                        pblAddDesc = "Add " + BsTran.Current("AddDescription").ToString.Trim() : pblLessDesc = "Less " + BsTran.Current("LessDescription").ToString.Trim()
                        ' A blank adjustment description falls back to "Adjustment" so the summary
                        ' never prints an empty caption.
                        pblAdjDesc = BsTran.Current("AdjDescription").ToString.Trim() : pblAddDesc = IIf(pblAddDesc.Length > 0, pblAddDesc, "Add") : pblLessDesc = IIf(pblLessDesc.Length > 0, pblLessDesc, "Less")
                        pblAdjDesc = IIf(pblAdjDesc.Length > 0, pblAdjDesc, "Adjustment") : pblAdjAmt = BsTran.Current("AdjAmt") : pblAreaName = BsItemLedger.Current("RouteName") : pblLedgerRem = BsMaster.Current("journal_remarks")
                        ' Most recent receipt or journal entry for the same credit account,
                        ' ordered by journal_dt descending. It feeds the "last payment received"
                        ' footer.
                        Using dt As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dt.Rows.Count > 0 Then
                                pblPrvJrnDate = dt.Rows(0).Item("journal_dt").ToString
                                pblLastPayed = Val(dt.Rows(0).Item("dr_amt").ToString)
                                pblPrevBillRemark = dt.Rows(0).Item("journal_remarks").ToString
                            End If
                        End Using
                    End If
                End If : Dim gstNBr As String = ""
                ' The customer's GST field may hold either a GSTIN or a PAN; the length test below
                ' decides which label is printed.
                gstNBr = BsItemLedger.Current("CrAcGSTN").ToString
                ' Second header row: company name in a 35-character left column and memo number,
                ' date and due date in a 60-character right column, both compressed.
                Dim tblTitle1_2 As tDosTbl = .GetClone(tblPrintSettings, "TITLE2", eHoriAlign.Left) : Dim tbltitle1_3 As tDosTbl = .GetClone(tblPrintSettings) : Dim tbltitle1_3Right As tDosTbl = .GetClone(tblPrintSettings)
                With tblTitle1_2 : .Cols.Add(tbltitle1_3) : .Cols.Add(tbltitle1_3Right)
                    .Cols(0).SetColumnAttribs(35) : .Cols(1).SetColumnAttribs(60)
                    .Cols(0).EscCode = eEscPrint.Compressed : .Cols(1).EscCode = eEscPrint.Compressed : .Cols(0).Align = eHoriAlign.Left : .Cols(1).Align = eHoriAlign.Right
                    .Cols(0).Text = BusinessData.Options.Company.Name : .Cols(1).Text = "Memo No: " + v_id + " Date:" + v_dt + " [Due:" + due_dt + "]"
                End With : Dim tbltitle1_4 As tDosTbl = .GetClone(tblPrintSettings, "TITLE3", eHoriAlign.Left) : Dim tbltitle1_4Left As tDosTbl = .GetClone(tblPrintSettings)
                ' Third header row splits the width 45/50: company address on the left and
                ' customer name with route in brackets on the right.
                Dim tbltitle1_4Right As tDosTbl = .GetClone(tblPrintSettings) : With tbltitle1_4 : .Cols.Add(tbltitle1_4Left) : .Cols.Add(tbltitle1_4Right)
                    .Cols(0).SetColumnAttribs(45, , eHoriAlign.Center) : .Cols(1).SetColumnAttribs(50, , eHoriAlign.Center)
                    .Cols(0).EscCode = eEscPrint.Normal : .Cols(1).EscCode = eEscPrint.Normal : .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Address1 : .Cols(1).Text = "Customer: " + AreaName + " [" + pblAreaName + "]"
                End With : Dim tbltitle1_5 As tDosTbl = .GetClone(tbltitle1_4, "TITLE4", eHoriAlign.Left) : With tbltitle1_5
                    .Cols(0).Text = BusinessData.Options.Company.Address2 : .Cols(1).Text = "Address : " + Address
                End With
                Dim tbltitle1_6 As tDosTbl = .GetClone(tbltitle1_4, "TITLE5", eHoriAlign.Left) : With tbltitle1_6
                    .Cols(0).Text = BusinessData.Options.Company.tin + "  DL: " + BusinessData.Options.Company.dl_no
                    ' The trimmed length decides the label: 15 characters is printed as a GSTIN,
                    ' 10 as a PAN, and anything else prints "GSTN: N/A" while still showing the DL
                    ' number.
                    If Len(gstNBr.ToString.Trim()) = 15 Then
                        .Cols(1).Text = "GSTN: " + gstNBr + "  DL: " + CrDrNo
                    ElseIf Len(gstNBr.ToString.Trim()) = 10 Then
                        .Cols(1).Text = "PAN : " + gstNBr + "  DL: " + CrDrNo
                    Else
                        .Cols(1).Text = "GSTN: N/A  DL: " + CrDrNo
                    End If

                End With : .ToTable(tblTitle1) : .ToTable(tblTitle1_2) : .ToTable(tbltitle1_4) : .ToTable(tbltitle1_5) : .ToTable(tbltitle1_6)
                Dim strQty As String = "Qty" : Dim strFree As String = "Fr." : Dim strItem As String = "Description & Pack" : Dim strmfg As String = "MFG" : Dim strExp As String = "Exp"
                Dim strBatch As String = "Batch" : Dim strHSN As String = "HSN" : Dim strMRP As String = "MRP" : Dim strPRate As String = "Rate" : Dim strDisc As String = "DISC"
                ' tblColTitles is a horizontal line used as a rule above and below the column
                ' captions.
                Dim strGST As String = "GST" : Dim strNett As String = "Nett" : Dim strAmt As String = "Amount" : Dim tblColTitles As tDosTbl = .GetLine(, eHoriAlign.Left) : Dim tblContColums As tDosTbl = .GetClone(tblPrintSettings)
                ' Thirteen item columns with widths 6+5+19+4+6+9+5+8+8+6+4+7+8 = 95. The same
                ' object first prints the captions and is then refilled for every item row.
                With tblContColums : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols(0).SetColumnAttribs(6, True)
                    .Cols(1).SetColumnAttribs(5, True) : .Cols(2).SetColumnAttribs(19) : .Cols(3).SetColumnAttribs(4) : .Cols(4).SetColumnAttribs(6, True)
                    .Cols(5).SetColumnAttribs(9) : .Cols(6).SetColumnAttribs(5, True) : .Cols(7).SetColumnAttribs(8, True) : .Cols(8).SetColumnAttribs(8, True) : .Cols(9).SetColumnAttribs(6, True)
                    .Cols(10).SetColumnAttribs(4, True) : .Cols(11).SetColumnAttribs(7, True) : .Cols(12).SetColumnAttribs(8, True)
                    .Cols(0).Text = strQty : .Cols(1).Text = strFree : .Cols(2).Text = strItem : .Cols(3).Text = strmfg : .Cols(4).Text = strExp : .Cols(5).Text = strBatch
                    .Cols(6).Text = strHSN : .Cols(7).Text = strMRP : .Cols(8).Text = strPRate : .Cols(9).Text = strDisc : .Cols(10).Text = strGST : .Cols(11).Text = strNett : .Cols(12).Text = strAmt
                End With : .ToTable(tblColTitles) : .ToTable(tblContColums) : .ToTable(tblColTitles) : .ToRepeat(tblTitle1) : .ToRepeat(tblTitle1_2) : .ToRepeat(tbltitle1_4) : .ToRepeat(tbltitle1_5)
                .ToRepeat(tblColTitles) : .ToRepeat(tblContColums) : .ToRepeat(tblColTitles)
                Dim cnt As Integer = 0
                ' Walks the rows of the underlying DataTable directly, not the BindingSource view,
                ' so every item row of the source table is printed.
                For Each rw As DataRow In BsItemLedger.DataSource.Rows
                    ' A row with remarks switches the description and MRP columns to compressed
                    ' print. The switch is reset in the Else branch, so each row's setting does
                    ' not carry over to the next.
                    If Len(rw("remarks").ToString().Trim()) > 0 Then
                        tblContColums.Cols(2).EscCode = eEscPrint.Compressed
                        tblContColums.Cols(7).EscCode = eEscPrint.Compressed
                    Else
                        tblContColums.Cols(2).EscCode = eEscPrint.Normal
                        tblContColums.Cols(7).EscCode = eEscPrint.Normal
                    End If
                    ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                    ' "ABC" and a gap stays before the next column.
                    If Len(rw("MFG").ToString()) > 3 Then
                        strmfg = rw("MFG").ToString().Substring(0, 3)
                    Else
                        strmfg = rw("MFG").ToString()
                    End If
                    ' Only the last 8 characters of the batch are kept, e.g. "ABCDEFGHIJ" prints
                    ' as "CDEFGHIJ".
                    strBatch = Microsoft.VisualBasic.Right(rw("mybatch").ToString(), 8)
                    If rw("expdt").ToString() <> "" Then
                        ' Expiry is printed as month and two-digit year, so a date in March prints
                        ' as "03/" followed by the year's last two digits. An empty value leaves
                        ' the column blank.
                        strExp = CDate(rw("expdt")).ToString("MM/yy")
                    Else
                        strExp = ""
                    End If
                    ' Item names are cut to 18 characters, one less than the 19-character
                    ' description column.
                    If Len(rw("nm").ToString()) > 18 Then
                        strItem = rw("nm").ToString().Substring(0, 18)
                    Else
                        strItem = rw("nm").ToString()
                    End If
                    strQty = .Tools.FormatDec(rw("qty"), 1)
                    If rw("freeqty") > 0 Then
                        strFree = .Tools.FormatDec(rw("freeqty"), 1)
                    Else
                        strFree = ""
                    End If
                    ' The length test uses the trimmed HSN, but the cut takes the first 4
                    ' characters of the untrimmed value.
                    If Len(rw("hsn").ToString().Trim) > 4 Then
                        strHSN = rw("hsn").ToString().Substring(0, 4)
                    Else
                        strHSN = rw("hsn").ToString()
                    End If

                    strMRP = .Tools.FormatDec(rw("mrpall"), 2) : strPRate = .Tools.FormatDec(rw("billrate"), 2)
                    ' Trade and item discount percentages are added and printed as negative, e.g.
                    ' 2 and 3 show as -5.00.
                    strDisc = .Tools.FormatDec((rw("tradediscpercent") + rw("idiscPercent")) * (-1), 2)
                    strGST = .Tools.FormatDec(rw("taxpercent"), 0)
                    ' Nett is the net amount spread over billed plus free quantity, e.g. NetAmt
                    ' 110 over qty 10 and free 1 gives 10.00. Zero or negative values print "0"
                    ' and avoid a division by zero.
                    If rw("NetAmt") > 0 And (rw("qty") + rw("freeqty")) > 0 Then
                        strNett = .Tools.FormatDec(rw("NetAmt") / (rw("qty") + rw("freeqty")), 2)
                    Else
                        strNett = "0"
                    End If
                    strAmt = .Tools.FormatDec(rw("NetAmt"), 2)
                    With tblContColums
                        .Cols(0).Text = strQty
                        .Cols(1).Text = strFree
                        .Cols(2).Text = strItem
                        .Cols(3).Text = strmfg
                        .Cols(4).Text = strExp
                        .Cols(5).Text = strBatch
                        .Cols(6).Text = strHSN
                        .Cols(7).Text = strMRP
                        .Cols(8).Text = strPRate
                        .Cols(9).Text = strDisc
                        .Cols(10).Text = strGST
                        .Cols(11).Text = strNett
                        .Cols(12).Text = strAmt
                    End With
                    ' The row's text is set just before this call, so each call prints that item's
                    ' values.
                    .ToTable(tblContColums)
                Next : .ToSummaryBand(.GetLine)
                Dim TotalCalc As tDosTbl = .GetNew()
                ' Totals grid of seven columns: five of 10, one of 35 and one of 10, for 95 in
                ' total.
                With TotalCalc : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew())
                    .Cols(0).SetColumnAttribs(10, True) : .Cols(1).SetColumnAttribs(10, True) : .Cols(2).SetColumnAttribs(10, True) : .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True) : .Cols(5).SetColumnAttribs(35, True) : .Cols(6).SetColumnAttribs(10, True)
                    .Cols(0).Text = "TotalItem" : .Cols(1).Text = "Taxable"
                    ' Within the state the tax is shown as CGST, SGST and GST columns; for another
                    ' state only one IGST column is labelled and the other two stay blank.
                    If Not isOtherState Then
                        .Cols(2).Text = "CGST" : .Cols(3).Text = "SGST" : .Cols(4).Text = "GST"
                    Else
                        .Cols(2).Text = "IGST" : .Cols(3).Text = "" : .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = "Amount"
                    .Cols(6).Text = .FormatDec(pblAmt, 2)
                End With : .ToSummaryBand(TotalCalc)
                With TotalCalc
                    ' The "Taxable" figure is the master row's dr_amt.
                    .Cols(0).Text = .FormatDec(TotalCount, 0) : .Cols(1).Text = .FormatDec(crAmount, 2)
                    If Not isOtherState Then
                        ' Intra-state tax is halved between CGST and SGST, e.g. a total of 18.00
                        ' prints as 9.00, 9.00 and 18.00. Other-state bills print the whole 18.00
                        ' as IGST.
                        .Cols(2).Text = .FormatDec(pblTotalTax / 2, 2) : .Cols(3).Text = .FormatDec(pblTotalTax / 2, 2) : .Cols(4).Text = .FormatDec(pblTotalTax, 2)
                    Else
                        .Cols(2).Text = .FormatDec(pblTotalTax, 2) : .Cols(3).Text = "" : .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = pblAddDesc : .Cols(6).Text = .FormatDec(invAddamt, 2)
                End With : .ToSummaryBand(TotalCalc) : Dim TotalCalc_1 As tDosTbl = .GetNew()
                With TotalCalc_1 : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew())
                    ' Widths 20+10+10+10+10+25+10 = 95. The "Tot MRP" caption sits in column 4,
                    ' and its value is printed one band later in TotalCalc_Adjust.
                    .Cols(0).SetColumnAttribs(20, True) : .Cols(1).SetColumnAttribs(10, True) : .Cols(2).SetColumnAttribs(10, True) : .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True) : .Cols(5).SetColumnAttribs(25, True) : .Cols(6).SetColumnAttribs(10, True)
                    .Cols(0).Text = "Discount" : .Cols(1).Text = .FormatDec(TotalDiscount * -1, 2) : .Cols(2).Text = "Free" : .Cols(3).Text = .FormatDec(totalFree, 2)
                    .Cols(4).Text = "Tot MRP" : .Cols(5).Text = pblLessDesc : .Cols(6).Text = .FormatDec(invLessamt, 2)
                End With : .ToSummaryBand(TotalCalc_1) : Dim TotalCalc_Adjust As tDosTbl = .GetNew()
                With TotalCalc_Adjust : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew())
                    ' Widths 40+10+10+25+10 = 95. Column 2 lines up under the "Tot MRP" caption of
                    ' the previous band.
                    .Cols(0).SetColumnAttribs(40, True) : .Cols(1).SetColumnAttribs(10, True) : .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(25, True) : .Cols(4).SetColumnAttribs(10, True)
                    .Cols(0).Text = pblAdjDesc : .Cols(1).Text = .FormatDec(pblAdjAmt, 2) : .Cols(2).Text = .FormatDec(totalMRP, 2)
                    .Cols(3).Text = "Rounded" : .Cols(4).Text = .FormatDec(invRoundoffamt, 2)
                End With
                .ToSummaryBand(TotalCalc_Adjust)
                .ToSummaryBand(.GetLine)
                Dim TotalCalc_table3 As tDosTbl = .GetNew()
                With TotalCalc_table3 : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols.Add(.GetNew())
                    ' Widths 58+27+10 = 95. The amount spelled in words fills the wide centre
                    ' column beside the NETT figure.
                    .Cols(0).SetColumnAttribs(58, , eHoriAlign.Center) : .Cols(1).SetColumnAttribs(27, True) : .Cols(2).SetColumnAttribs(10, True)
                    .Cols(0).Text = .NumSpell(Val(invGrossamt)) : .Cols(1).Text = "NETT" : .Cols(2).Text = .FormatDec(invGrossamt, 2)
                End With : .ToSummaryBand(TotalCalc_table3)
                With TotalCalc_table3
                    ' When the balance option is on, the customer's NetBalance from AccLedgerList
                    ' is combined with the journal remark. A zero balance counts as no balance.
                    If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
                        Dim lastLedger As Decimal = 0.0
                        lastLedger = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                        If IsDBNull(lastLedger) Then
                        Else
                            If Not lastLedger = 0 Then lastLedger = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData) Else lastLedger = 0
                        End If
                        ' Four cases: remark only, balance only, balance followed by " :: " and
                        ' the remark, or nothing. A zero balance with an empty remark leaves the
                        ' line blank.
                        If lastLedger = 0 And Len(pblLedgerRem) > 0 Then
                            .Cols(0).Text = pblLedgerRem
                        ElseIf Len(pblLedgerRem) = 0 And lastLedger <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " + lastLedger.ToString
                        ElseIf lastLedger <> 0 And Len(pblLedgerRem) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " + lastLedger.ToString + " :: " + pblLedgerRem
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        If Len(pblLedgerRem) > 0 Then
                            .Cols(0).Text = pblLedgerRem
                        Else
                            .Cols(0).Text = ""
                        End If
                    End If
                    ' The NETT caption and value columns are cleared so the second use of this
                    ' table prints only the balance and remark text.
                    .Cols(1).Text = "" : .Cols(2).Text = ""
                End With : .ToSummaryBand(TotalCalc_table3) : Dim TotalCalc_table4 As tDosTbl = .GetNew() : With TotalCalc_table4
                    .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols(0).SetColumnAttribs(60, True) : .Cols(1).SetColumnAttribs(35, True)
                    .Cols(0).Align = eHoriAlign.Left : .Cols(0).Text = "Remarks: " + pblLedgerRem
                    ' The footer text is chosen by priority: the billRemarks option first, then
                    ' the last payment amount with its date and remark if it is above zero, and
                    ' otherwise the fixed prefix alone.
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" + ModuleMain1.oOPTION1.billRemarks
                    Else
                        If pblLastPayed > 0 Then
                            ' The date comes from the latest Receive or Journal entry fetched
                            ' earlier and is printed as dd-MM-yyyy.
                            .Cols(0).Text = "Hisab EBA: Last payment received Rs " + pblLastPayed.ToString() + "  Date : " + pblPrvJrnDate.ToString("dd-MM-yyyy") + " " + pblPrevBillRemark
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If
                    ' The right 35-character column holds the "For" line with the company name.
                    .Cols(1).Text = "For " + BusinessData.Options.Company.Name
                End With : .ToSummaryBand(TotalCalc_table4) : Dim TotalCalc_Table5 As tDosTbl = .GetNew() : With TotalCalc_Table5
                    .Cols.Add(.GetNew()) : .Cols.Add(.GetNew()) : .Cols(0).SetColumnAttribs(55, True) : .Cols(1).SetColumnAttribs(40, True)
                    .Cols(0).Align = eHoriAlign.Left : .Cols(0).Text = "" : .Cols(1).Text = ""
                End With : .ToSummaryBand(TotalCalc_Table5) : .ToSummaryBand(TotalCalc_Table5) : .TableStop()

            End With
        Catch ex As Exception
            ' Any failure in the queries, the field conversions or the layout ends the print here,
            ' and the error is shown.
            clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region
End Class
End Namespace
