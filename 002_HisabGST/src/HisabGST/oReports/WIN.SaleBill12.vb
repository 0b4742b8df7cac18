' Builds a printed sale bill (tax invoice) for one journal entry and lays it out through a
' WinTable builder. It reads header values from the current row of BsMaster, totals and
' add/less/adjustment amounts from the current row of BsTran, and the party's GSTN, registration
' number, route and item lines from BsItemLedger. Per-bill aggregates, the last payment and the
' creator's name come from SQL queries keyed on journalID or the credit account. The heading
' tables go out through ToTable and ToRepeat, then one table per item row, then the summary rows
' through ToSummary, and TableStop ends the document. Many cell objects are reused, with their
' Text and Width changed between one output call and the next.
Imports HisabSys
Imports HisabSys.ModuleSystem
Imports HisabSys.Reports
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports Newtonsoft
Imports Newtonsoft.Json

Namespace HisabGST.oReports
    Partial Public Class WIN

        ''' <summary>
        ''' Returns eRepoStatus.NA on every path that reaches the end, because RepoStatus is set
        ''' only at its declaration. BsItemLedger must be non-Nothing with a current row, because it
        ''' is read unguarded. BsMaster and BsTran may be Nothing or empty; their values then keep
        ''' the defaults declared below.
        ''' </summary>
        Public Function SaleBill12(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus

            Dim RepoStatus As eRepoStatus = eRepoStatus.NA
            ' Page layout for the bill paper. Automatic page numbering is switched off, and the
            ' prefix, page-1 skip and Y offset are only configured here.
            Dim t As New tPgSettings
            With t
                .SetPaper(.Papers.HisabBill)
                .SetMargins(5, 10, 55, 30)
                .AutoPgNo.SwithOn = False
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20
                .ClosePreviewAfterPrint = True
            End With
            ' p both collects the output tables and supplies the helpers used throughout
            ' (Tools.DateAny, FormatDec, GetCasing, Font2Font, GetNew, GetClone).
            Dim p As New WinTable(t, 0, WinTable.eWaitWindType.WaitWind)

            ' Header values default to zero or empty and stay that way when BsMaster is Nothing or
            ' has no rows.
            Dim TotalAmt As Decimal = 0
            Dim TrNo As String = ""
            Dim TrDt As String = ""
            Dim Remarks As String = ""

            If Not BsMaster Is Nothing Then
                If BsMaster.Count > 0 Then
                    ' Current is read late-bound and converted implicitly. A DBNull in dr_amt or
                    ' journal_remarks fails that conversion, so these columns are expected to hold
                    ' values.
                    TotalAmt = BsMaster.Current("dr_amt")
                    TrNo = BsMaster.Current("voucher_id")
                    TrDt = p.Tools.DateAny(BsMaster.Current("journal_dt"))
                    Remarks = BsMaster.Current("journal_remarks")
                End If
            End If

            Dim CRGSTapplicable As Boolean = False
            Dim NettAmt As Decimal = 0
            Dim AddOnDiscAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim CessAmt As Decimal = 0
            Dim FreeText As String = ""
            Dim ConsigneeShipTo As String = ""
            Dim DlNumber As String = ""
            Dim AddDescription As String = "Add"
            Dim LessDescription As String = "Less"
            Dim RouteName As String = ""
            Dim AdjDescription As String = "Adjustment"
            Dim CRGSTIN As String = ""
            Dim AdjAmt As Decimal = 0
            Dim TotItem As Integer = 0
            Dim totMRP As Decimal = 0
            Dim totED As Decimal = 0
            Dim totFree As Decimal = 0
            Dim TotIDiscAMt As Decimal = 0
            Dim TotTradeDiscAMt As Decimal = 0
            Dim TotIDiscCombAMt As Decimal = 0
            Dim totTAx As Decimal = 0
            Dim TotTradeDisc As Decimal = 0
            Dim totAmount As Decimal = 0
            ' Defaults to the current time. It is replaced by the date of the last receipt or
            ' journal only when the query below finds a row, and it is printed only when lastPay
            ' is above zero.
            Dim TotPriorDue As Date = Now
            Dim lastPay As Decimal = 0
            Dim lastPayRem As String = ""

            ' Read outside any Nothing/Count check. CrAcGSTN and RegNo go through ToString, so a
            ' DBNull there becomes an empty string. OtherState is converted to Boolean directly.
            CRGSTIN = BsItemLedger.Current("CrAcGSTN").ToString
            CRGSTapplicable = BsItemLedger.Current("OtherState")
            DlNumber = BsItemLedger.Current("RegNo").ToString


            If Not BsTran Is Nothing Then
                If BsTran.Count > 0 Then
                    NettAmt = BsTran.Current("GrossAmt")
                    AddOnDiscAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    AdjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    FreeText = BsTran.Current("T1")
                    ConsigneeShipTo = BsTran.Current("T11")
                    ' TCSamount is the only BsTran amount guarded against DBNull. A null is
                    ' treated as 0. The value is kept in CessAmt and printed beside the round-off
                    ' in the adjustment row.
                    If IsDBNull(BsTran.Current("TCSamount")) Then
                        CessAmt = 0
                    Else
                        CessAmt = BsTran.Current("TCSamount")
                    End If

                    ' One aggregate row over the bill's item lines. totTrade is the sum of
                    ' billRate×qty, e.g. lines of 10×12.50 and 4×20.00 give 205.00. With no item
                    ' lines COUNT is 0 but the SUM columns come back NULL, so the Decimal
                    ' assignments below expect at least one line.
                    Dim sqlStr As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " + journalID.ToString
                    Using dr As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(sqlStr, eConnString.Bussiness)
                        If dr.HasRows Then
                            ' The aggregate query yields at most one row, so the loop body runs
                            ' once and the values are not accumulated.
                            Do While dr.Read
                                TotItem = dr.Item("totCount")
                                totMRP = dr.Item("totMRP")
                                totAmount = dr.Item("totAmount")
                                TotTradeDisc = dr.Item("totTrade")
                                totED = dr.Item("totED")
                                totFree = dr.Item("totFree")
                                totTAx = dr.Item("totTax")
                            Loop
                        End If
                    End Using
                    ' The discount is taken on the rate net of EDamt. For example, idiscPercent 5,
                    ' billRate 110, EDamt 10 and qty 3 give 5×100×3×0.01 = 15.00. The trade
                    ' discount on the next line uses the same formula with TradeDiscPercent.
                    TotIDiscAMt = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString)
                    TotTradeDiscAMt = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString)

                    ' The summed discount feeds the "Tot Discount" cell, where it is printed as an
                    ' absolute value so negative percentages still show positive.
                    TotIDiscCombAMt = TotIDiscAMt + TotTradeDiscAMt

                    ' The Add and Less labels always carry their prefix, so their length is never
                    ' zero and the IIf fallbacks below keep them unchanged. Only the adjustment
                    ' label can fall back to "Adjustment", which happens when AdjDescription is
                    ' blank.
                    AddDescription = "Add " + BsTran.Current("AddDescription").ToString.Trim
                    LessDescription = "Less " + BsTran.Current("LessDescription").ToString.Trim
                    AdjDescription = BsTran.Current("AdjDescription").ToString.Trim

                    AddDescription = IIf(AddDescription.Length > 0, AddDescription, "Add")
                    LessDescription = IIf(LessDescription.Length > 0, LessDescription, "Less")
                    AdjDescription = IIf(AdjDescription.Length > 0, AdjDescription, "Adjustment")

                    ' Read only when BsTran has rows. Otherwise RouteName stays empty and the
                    ' consignee line shows "[Route : ]".
                    RouteName = BsItemLedger.Current("RouteName")

                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    ' Finds the newest Receive or Journal entry for the same credit account,
                    ' giving the amount, date and remarks of the last payment for the footer.
                    Using dt As System.Data.DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" + BsMaster.Current("CrAccID").ToString + " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If dt.Rows.Count > 0 Then
                            TotPriorDue = dt.Rows(0)("journal_dt").ToString
                            ' Val turns a non-numeric or empty dr_amt into 0. That suppresses the
                            ' "Last payment received" footer, which needs lastPay above zero.
                            lastPay = Val(dt.Rows(0)("dr_amt").ToString)
                            lastPayRem = dt.Rows(0)("journal_remarks").ToString
                        End If
                    End Using
                    End If
                End If
            End If

            Dim FontReg As New Font("Arial", 9, FontStyle.Regular)
            Dim FontRegBold As Font = p.Font2Font(FontReg, 11)
            Dim TaxInvoice As tDocuTbl = p.GetNew
            TaxInvoice.Text = "TAX INVOICE"
            TaxInvoice.Font = FontRegBold
            TaxInvoice.Color = Color.Black
            TaxInvoice.Width = 80
            TaxInvoice.Align = eHoriAlign.Center

            ' Template cells for the item grid. They are shared by the column heading and by every
            ' item row, so any Font or Text set on them applies to whichever table holds them at
            ' that moment.
            Dim CoQty As tDocuTbl = p.GetNew
            Dim CoFrQty As tDocuTbl = p.GetNew
            Dim CoItemName As tDocuTbl = p.GetNew
            Dim CoMFG As tDocuTbl = p.GetNew
            Dim CoBatch As tDocuTbl = p.GetNew
            Dim CoExpDt As tDocuTbl = p.GetNew
            Dim CoHSN As tDocuTbl = p.GetNew
            Dim CoMRP As tDocuTbl = p.GetNew
            Dim CoRate As tDocuTbl = p.GetNew
            Dim CoDIsc As tDocuTbl = p.GetNew
            Dim CoGST As tDocuTbl = p.GetNew
            Dim CoNettAMt As tDocuTbl = p.GetNew
            Dim CoRemark As tDocuTbl = p.GetNew
            Dim CoHist As tDocuTbl = p.GetNew


            CoQty.Text = "Qty."
            CoQty.Font = FontReg
            CoQty.Color = Color.Black
            CoQty.Align = eHoriAlign.Right
            CoQty.Width = 45

            CoFrQty.Text = "Fr."
            CoFrQty.Font = FontReg
            CoFrQty.Align = eHoriAlign.Right
            CoFrQty.Color = Color.Black
            CoFrQty.Width = 40

            CoItemName.Text = "  Description"
            CoItemName.Font = New Font("Arial", 8, FontStyle.Regular)
            CoItemName.Color = Color.Black
            CoItemName.Width = 210

            CoMFG.Text = "MFG"
            CoMFG.Font = FontReg
            CoMFG.Color = Color.Black
            CoMFG.Width = 45

            CoBatch.Text = "Batch"
            CoBatch.Font = FontReg
            CoBatch.Color = Color.Black
            CoBatch.Width = 100

            CoExpDt.Text = "Exp"
            CoExpDt.Font = FontReg
            CoExpDt.Width = 40

            CoHSN.Text = "HSN"
            CoHSN.Font = FontReg
            CoHSN.Color = Color.Black
            CoHSN.Align = eHoriAlign.Right
            CoHSN.Width = 50

            CoMRP.Text = "MRP"
            CoMRP.Font = FontReg
            CoMRP.Color = Color.Black
            CoMRP.Align = eHoriAlign.Right
            CoMRP.Width = 55

            CoRate.Text = "Rate"
            CoRate.Font = FontReg
            CoRate.Color = Color.Black
            CoRate.Align = eHoriAlign.Right
            CoRate.Width = 55

            CoDIsc.Text = "Dis%"
            CoDIsc.Font = FontReg
            CoDIsc.Color = Color.Black
            CoDIsc.Align = eHoriAlign.Right
            CoDIsc.Width = 40

            CoGST.Text = "GST"
            CoGST.Font = FontReg
            CoGST.Color = Color.Black
            CoGST.Align = eHoriAlign.Right
            CoGST.Width = 35

            CoNettAMt.Text = "Amount"
            CoNettAMt.Font = FontReg
            CoNettAMt.Color = Color.Black
            CoNettAMt.Align = eHoriAlign.Right
            CoNettAMt.Width = 90

            CoRemark.Text = "Rem"
            CoRemark.Font = FontReg
            CoRemark.Color = Color.Black
            CoRemark.Align = eHoriAlign.Right
            CoRemark.Width = 5

            CoHist.Text = "H1"
            CoHist.Font = FontReg
            CoHist.Color = Color.Black
            CoHist.Align = eHoriAlign.Right
            CoHist.Width = 1

            ' The Cols.Add order fixes the indices 0 to 11 that ItemHead01 and each ItemRow
            ' address. The indices are Qty, Fr., Description, MFG, Batch, Exp, HSN, MRP, Rate,
            ' Dis%, GST and Amount. Adding, removing or reordering a column here means updating
            ' those index-based blocks too.
            Dim ItemHead As tDocuTbl = p.GetNew
            With ItemHead
                .Cols.Add(CoQty)
                .Cols.Add(CoFrQty)
                .Cols.Add(CoItemName)
                .Cols.Add(CoMFG)
                .Cols.Add(CoBatch)
                .Cols.Add(CoExpDt)
                .Cols.Add(CoHSN)
                .Cols.Add(CoMRP)
                .Cols.Add(CoRate)
                .Cols.Add(CoDIsc)
                .Cols.Add(CoGST)
                .Cols.Add(CoNettAMt)
            End With

            Dim QuotaMemoContent As tDocuTbl = p.GetNew
            Dim QuotaMemoCustomer As tDocuTbl = p.GetNew
            Dim QuotaMemoAddress0 As tDocuTbl = p.GetNew
            Dim QuotaMemoTin As tDocuTbl = p.GetNew
            Dim QuotaMemoCompany As tDocuTbl = p.GetNew
            Dim QuotaMemo As tDocuTbl = p.GetNew
            Dim QuotaMemoAddress As tDocuTbl = p.GetNew
            Dim QuotaMemoCustomerSupplier As tDocuTbl = p.GetNew
            Dim QuotaMemoAddress1 As tDocuTbl = p.GetNew
            Dim QuotaMemoConsignee As tDocuTbl = p.GetNew
            Dim QuotaMemoTinNumber As tDocuTbl = p.GetNew
            Dim QuotaMemoDlNumber As tDocuTbl = p.GetNew

            QuotaMemoCompany.Text = BusinessData.Options.Company.Name
            QuotaMemoCompany.Font = New Font("Arial", 12, FontStyle.Bold)
            QuotaMemoCompany.Color = Color.Black
            QuotaMemoCompany.Align = eHoriAlign.Left
            QuotaMemoCompany.Width = 400

            QuotaMemo.Text = "Memo No. " + TrNo + " " + " Memo Date : " + TrDt
            QuotaMemo.Font = New Font("Arial", 11, FontStyle.Bold)
            QuotaMemo.Color = Color.Black
            QuotaMemo.Align = eHoriAlign.Left
            QuotaMemo.Width = 100

            With QuotaMemoContent
                .Cols.Add(QuotaMemoCompany)
                .Cols.Add(QuotaMemo)
            End With
            QuotaMemoAddress.Text = BusinessData.Options.Company.Address1
            QuotaMemoAddress.Font = FontReg
            QuotaMemoAddress.Color = Color.Black
            QuotaMemoAddress.Align = eHoriAlign.Left
            QuotaMemoAddress.Width = 400

            QuotaMemoCustomerSupplier.Text = FreeText
            QuotaMemoCustomerSupplier.Font = New Font("Arial", 11, FontStyle.Bold)
            QuotaMemoCustomerSupplier.Color = Color.Black
            QuotaMemoCustomerSupplier.Align = eHoriAlign.Left
            QuotaMemoCustomerSupplier.Width = 100

            With QuotaMemoCustomer
                .Cols.Add(QuotaMemoAddress)
                .Cols.Add(QuotaMemoCustomerSupplier)
            End With
            QuotaMemoAddress1.Text = BusinessData.Options.Company.Address2
            QuotaMemoAddress1.Font = FontReg
            QuotaMemoAddress1.Color = Color.Black
            QuotaMemoAddress1.Align = eHoriAlign.Left
            QuotaMemoAddress1.Width = 400

            QuotaMemoConsignee.Text = ConsigneeShipTo + " [Route : " + RouteName + "]"
            QuotaMemoConsignee.Font = FontReg
            QuotaMemoConsignee.Color = Color.Black
            QuotaMemoConsignee.Align = eHoriAlign.Left
            QuotaMemoConsignee.Width = 100

            With QuotaMemoAddress0
                .Cols.Add(QuotaMemoAddress1)
                .Cols.Add(QuotaMemoConsignee)
            End With
            QuotaMemoTinNumber.Text = "GSTN : " + BusinessData.Options.Company.tin + " " + " DL : " + BusinessData.Options.Company.dl_no
            QuotaMemoTinNumber.Font = FontReg
            QuotaMemoTinNumber.Color = Color.Black
            QuotaMemoTinNumber.Align = eHoriAlign.Left
            QuotaMemoTinNumber.Width = 400

            ' The tax ID label is chosen by its trimmed length. Fifteen characters print as GSTN,
            ' ten print as PAN, and any other length prints "GSTN : N/A". The untrimmed value is
            ' what gets printed.
            If Len(CRGSTIN.ToString.Trim) = 15 Then
                QuotaMemoDlNumber.Text = "GSTN : " + CRGSTIN + " " + ":: " + " DL : " + DlNumber
            ElseIf Len(CRGSTIN.ToString.Trim) = 10 Then
                QuotaMemoDlNumber.Text = "PAN : " + CRGSTIN + " " + ":: " + " DL : " + DlNumber
            Else
                QuotaMemoDlNumber.Text = "GSTN : N/A" + " " + ":: " + " DL : " + DlNumber
            End If

            QuotaMemoDlNumber.Font = FontReg
            QuotaMemoDlNumber.Color = Color.Black
            QuotaMemoDlNumber.Align = eHoriAlign.Left
            QuotaMemoDlNumber.Width = 100

            With QuotaMemoTin
                .Cols.Add(QuotaMemoTinNumber)
                .Cols.Add(QuotaMemoDlNumber)
            End With

            ' The heading tables are written once here, in this order. The same objects are then
            ' passed to ToRepeat after the column heading has been written.
            p.ToTable(TaxInvoice, 0)
            p.ToTable(QuotaMemoContent, 0)
            p.ToTable(QuotaMemoCustomer, 0)
            p.ToTable(QuotaMemoAddress0, 0)
            p.ToTable(QuotaMemoTin, 0)

            ' A copy of ItemHead gets bold fonts and grid borders for the printed column heading.
            ' The item rows are built from the original template cells instead.
            Dim ItemHead01 = p.GetClone(ItemHead)
            Dim Font1 As Font = p.Font2Font(FontReg, FontStyle.Bold)
            With ItemHead01
                .Cols(0).Font = Font1
                .Cols(1).Font = Font1
                .Cols(2).Font = Font1
                .Cols(3).Font = Font1
                .Cols(4).Font = Font1
                .Cols(5).Font = Font1
                .Cols(6).Font = Font1
                .Cols(7).Font = Font1
                .Cols(8).Font = Font1
                .Cols(9).Font = Font1
                .Cols(10).Font = Font1
                .Cols(11).Font = Font1
            End With
            With ItemHead01
                .Cols(0).CellBorder = eCellBorder.Grid
                .Cols(1).CellBorder = eCellBorder.Grid
                .Cols(2).CellBorder = eCellBorder.Grid
                .Cols(3).CellBorder = eCellBorder.Grid
                .Cols(4).CellBorder = eCellBorder.Grid
                .Cols(5).CellBorder = eCellBorder.Grid
                .Cols(6).CellBorder = eCellBorder.Grid
                .Cols(7).CellBorder = eCellBorder.Grid
                .Cols(8).CellBorder = eCellBorder.Grid
                .Cols(9).CellBorder = eCellBorder.Grid
                .Cols(10).CellBorder = eCellBorder.Grid
                .Cols(11).CellBorder = eCellBorder.Grid
            End With
            p.ToTable(ItemHead01, 0)
            p.ToRepeat(TaxInvoice)
            p.ToRepeat(QuotaMemoContent)
            p.ToRepeat(QuotaMemoCustomer)
            p.ToRepeat(QuotaMemoAddress0)
            p.ToRepeat(QuotaMemoTin)
            p.ToRepeat(ItemHead01)

            Dim ItmSerial As Integer = 0

            ' Iterates the rows of the underlying DataTable, not the BindingSource view, so any
            ' sort or filter on BsItemLedger does not affect the order or set of printed lines.
            For Each dr As DataRow In BsItemLedger.DataSource.Rows

                Dim co1 As String = p.FormatDec(dr("qty"), 1)
                Dim co2 As String = p.FormatDec(dr("freeqty"), 1)
                ' Two leading spaces and the first 23 characters of the item name keep the
                ' description within its 210-wide column. MFG is cut to 4 characters, batch to 11
                ' and HSN to 6 in the same way.
                Dim co3 As String = "  " + Left(dr("nm").ToString, 23)
                Dim co4 As String = ""

                If Len(dr("MFG").ToString) > 4 Then
                    co4 = dr("MFG").ToString.Substring(0, 4)
                Else
                    co4 = dr("MFG").ToString
                End If
                Dim co5 As String = Left(dr("mybatch").ToString.Trim, 11)
                Dim co6 As String = ""
                ' A blank expiry prints blank. Otherwise it prints as month and two-digit year,
                ' e.g. month 3 of a year ending in 26 gives "03/26". A non-blank value that is not
                ' a date fails CDate.
                If dr("expdt").ToString <> "" Then
                    co6 = CDate(dr("expdt")).ToString("MM/yy")
                Else
                    co6 = ""
                End If

                Dim co7 As String = ""
                If dr("HSN").ToString.Trim = "" Then
                    co7 = ""
                Else
                    co7 = Left(dr("hsn").ToString.Trim, 6)
                End If
                Dim co8 As String = p.FormatDec(dr("mrpall"), 2)
                Dim co9 As String = p.FormatDec(dr("billrate"), 2)
                ' Shows the sum of the absolute trade and item discount percentages with one
                ' decimal, e.g. trade -2 and item 5 print as 7.0.
                Dim co10 As String = p.FormatDec(Math.Abs(dr("tradediscpercent")) + Math.Abs(dr("idiscPercent")), 1)
                Dim co11 As String = p.FormatDec(dr("taxpercent"), 0)
                Dim co12 As String = p.FormatDec(dr("NetAmt"), 2)
                Dim co13 As String = dr("remarks").ToString.Trim
                Dim co15 As String = dr("DrugType").ToString.Trim

                ' A non-empty remark marks the line by underlining the description and MRP. Both
                ' branches set a font, so each row starts from a known font rather than the
                ' previous row's.
                If Len(co13) > 0 Then
                    CoItemName.Font = New Font("Arial", 8, FontStyle.Underline)
                    CoMRP.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    CoItemName.Font = New Font("Arial", 8, FontStyle.Regular)
                    CoMRP.Font = New Font("Arial", 9, FontStyle.Regular)
                End If

                ' A drug type overrides the remark styling with bold and appends its first two
                ' characters in brackets. For example, name "ABC" with type "XYZ" gives "
                ' ABC(XY)".
                If Len(co15) > 0 Then
                    co3 = "  " + Left(dr("nm").ToString, 23) + "(" + Left(dr("DrugType").ToString, 2) + ")"
                    CoItemName.Font = New Font("Arial", 8, FontStyle.Bold)
                End If

                ' Each item row is a new table built from the same twelve template cells, so the
                ' index-based assignments below rely on the order used at ItemHead.
                Dim ItemRow As tDocuTbl = p.GetNew
                With ItemRow
                    .Cols.Add(CoQty)
                    .Cols.Add(CoFrQty)
                    .Cols.Add(CoItemName)
                    .Cols.Add(CoMFG)
                    .Cols.Add(CoBatch)
                    .Cols.Add(CoExpDt)
                    .Cols.Add(CoHSN)
                    .Cols.Add(CoMRP)
                    .Cols.Add(CoRate)
                    .Cols.Add(CoDIsc)
                    .Cols.Add(CoGST)
                    .Cols.Add(CoNettAMt)
                End With

                With ItemRow
                    .Cols(0).Text = co1
                    .Cols(0).DecPlace = 1
                    .Cols(1).Text = co2
                    .Cols(1).DecPlace = 1
                    If Len(co13) > 0 Then
                        .Cols(2).Underline = True
                    Else
                        .Cols(2).Underline = False
                    End If
                    .Cols(2).Text = co3
                    .Cols(3).Text = co4
                    .Cols(4).Text = co5
                    .Cols(4).SkipAsNumber = True 'logic to stregth the batch number prefixed with 'B'
                    .Cols(5).Text = co6
                    .Cols(6).Text = co7
                    .Cols(6).DecPlace = 0
                    If Len(co13) > 0 Then
                        .Cols(7).Underline = True
                    Else
                        .Cols(7).Underline = False
                    End If
                    .Cols(7).Text = co8
                    .Cols(8).Text = co9
                    .Cols(9).Text = co10
                    .Cols(9).DecPlace = 1
                    .Cols(10).Text = co11
                    .Cols(10).DecPlace = 0
                    .Cols(11).Text = co12
                End With
                p.ToTable(ItemRow, 0)

            Next

            'Item Summary

            Dim CoTotItem As tDocuTbl = p.GetNew
            ' The summary block uses eight columns totalling 780 wide (six of 90, one of 160, one
            ' of 80). The later summary rows are laid out to the same 780 total.
            Dim CoTotTaxableAMt As tDocuTbl = p.GetNew
            Dim CoTotCGST As tDocuTbl = p.GetNew
            Dim CoTotSGST As tDocuTbl = p.GetNew
            Dim CoTotGST As tDocuTbl = p.GetNew
            Dim CoTotMRP As tDocuTbl = p.GetNew
            Dim CoGrossTot As tDocuTbl = p.GetNew
            Dim CoGrossTotAmt As tDocuTbl = p.GetNew

            CoTotItem.Text = "Tot Items"
            CoTotItem.Align = eHoriAlign.Right
            CoTotItem.Width = 90

            CoTotTaxableAMt.Text = "Taxable Amt"
            CoTotTaxableAMt.Align = eHoriAlign.Right
            CoTotTaxableAMt.Width = 90

            ' These first labels are replaced at the CGST/IGST switch below before any summary row
            ' is written.
            CoTotCGST.Text = "Tot ED"
            CoTotCGST.Align = eHoriAlign.Right
            CoTotCGST.Width = 90

            CoTotSGST.Text = "Tot Free"
            CoTotSGST.Align = eHoriAlign.Right
            CoTotSGST.Width = 90

            CoTotGST.Text = "Tot GST"
            CoTotGST.Align = eHoriAlign.Right
            CoTotGST.Width = 90

            CoTotMRP.Text = ""
            CoTotMRP.Width = 90

            CoGrossTot.Text = "Gross Total"
            CoGrossTot.Align = eHoriAlign.Right
            CoGrossTot.Width = 160

            ' Replaced by totAmount before TotitemHead is written. The gross total shown is the
            ' sum of the item NetAmt values, not billRate×qty.
            CoGrossTotAmt.Text = p.FormatDec(TotTradeDisc, 2)
            CoGrossTotAmt.Font = FontReg
            CoGrossTotAmt.Color = Color.Black
            CoGrossTotAmt.Align = eHoriAlign.Right
            CoGrossTotAmt.Width = 80

            Dim TotitemHead As tDocuTbl = p.GetNew
            With TotitemHead
                .Cols.Add(CoTotItem)
                .Cols.Add(CoTotTaxableAMt)
                .Cols.Add(CoTotCGST)
                .Cols.Add(CoTotSGST)
                .Cols.Add(CoTotGST)
                .Cols.Add(CoTotMRP)
                .Cols.Add(CoGrossTot)
                .Cols.Add(CoGrossTotAmt)
            End With
            With TotitemHead
                .Cols(0).CellBorder = eCellBorder.Right
                .Cols(1).CellBorder = eCellBorder.Right
                .Cols(2).CellBorder = eCellBorder.Right
                .Cols(3).CellBorder = eCellBorder.Right
                .Cols(4).CellBorder = eCellBorder.Right
                .Cols(5).CellBorder = eCellBorder.Right
                .Cols(6).CellBorder = eCellBorder.Right
                .Cols(7).CellBorder = eCellBorder.Right
            End With

            ' The same eight cell objects go into TotitemHead and then TotitemRow. Their Text
            ' holds labels up to the first ToSummary and values up to the second, so the order of
            ' these assignments and ToSummary calls matters.
            CoTotItem.Text = p.GetCasing("Tot Items", eStrngCase.ProperWords)
            CoTotTaxableAMt.Text = p.GetCasing("Taxable AMT", eStrngCase.ProperWords)
            ' OtherState false means an intra-state sale, with the tax split into CGST and SGST.
            ' True means a single IGST column with the SGST cell left blank.
            If CRGSTapplicable = False Then
                CoTotCGST.Text = "Tot CGST"
                CoTotSGST.Text = "Tot SGST"
            Else
                CoTotCGST.Text = "Tot IGST"
                CoTotSGST.Text = ""
            End If
            CoTotGST.Text = "Tot GST"
            CoGrossTot.Text = p.GetCasing("Gross Total", eStrngCase.ProperWords)
            CoGrossTotAmt.Text = p.FormatDec(totAmount, 2)

            p.ToSummary(TotitemHead)

            Dim TotitemRow As tDocuTbl = p.GetNew
            With TotitemRow
                .Cols.Add(CoTotItem)
                .Cols.Add(CoTotTaxableAMt)
                .Cols.Add(CoTotCGST)
                .Cols.Add(CoTotSGST)
                .Cols.Add(CoTotGST)
                .Cols.Add(CoTotMRP)
                .Cols.Add(CoGrossTot)
                .Cols.Add(CoGrossTotAmt)
            End With
            With TotitemRow
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With

            CoTotItem.Text = p.FormatDec(TotItem, 0)
            ' The taxable amount shown is dr_amt from the master row, not a sum over the item
            ' lines.
            CoTotTaxableAMt.Text = p.FormatDec(TotalAmt, 2)
            If CRGSTapplicable = False Then
                ' The tax is split evenly, e.g. totTax 180.50 prints 90.25 as CGST and 90.25 as
                ' SGST, with 180.50 again under Tot GST.
                CoTotCGST.Text = p.FormatDec(totTAx / 2, 2)
                CoTotSGST.Text = p.FormatDec(totTAx / 2, 2)
            Else
                CoTotCGST.Text = p.FormatDec(totTAx, 2)
                CoTotSGST.Text = ""
            End If
            CoTotGST.Text = p.FormatDec(totTAx, 2)

            ' In the value row the last two cells carry the Add description and its amount rather
            ' than the gross total, so the gross total appears only in the label row.
            CoGrossTot.Text = p.GetCasing(AddDescription, eStrngCase.ProperWords)
            CoGrossTotAmt.Text = p.FormatDec(AddOnDiscAmt, 2)

            p.ToSummary(TotitemRow)

            Dim CoTotFree As tDocuTbl = p.GetNew
            Dim CoTotFrAmt As tDocuTbl = p.GetNew
            Dim CoTotDisc As tDocuTbl = p.GetNew
            Dim CoTotDiscAmount As tDocuTbl = p.GetNew
            Dim CoTCS As tDocuTbl = p.GetNew
            Dim CoTCSAmount As tDocuTbl = p.GetNew
            Dim CoLessAmt As tDocuTbl = p.GetNew

            CoTotFree.Text = "Tot Free"
            CoTotFree.Font = FontReg
            CoTotFree.Color = Color.Black
            CoTotFree.Align = eHoriAlign.Right
            CoTotFree.Width = 90

            CoTotFrAmt.Text = CoTotFrAmt.FormatDec(totFree, 2)
            CoTotFrAmt.Font = FontReg
            CoTotFrAmt.Color = Color.Black
            CoTotFrAmt.Align = eHoriAlign.Left
            CoTotFrAmt.Width = 90

            CoTotDisc.Text = "Tot Discount"
            CoTotDisc.Font = FontReg
            CoTotDisc.Color = Color.Black
            CoTotDisc.Align = eHoriAlign.Right
            CoTotDisc.Width = 90

            CoTotDiscAmount.Text = CoTotDiscAmount.FormatDec(Math.Abs(TotIDiscCombAMt), 2)
            CoTotDiscAmount.Font = FontReg
            CoTotDiscAmount.Color = Color.Black
            CoTotDiscAmount.Align = eHoriAlign.Left
            CoTotDiscAmount.Width = 90

            CoTCS.Text = "TCS"
            CoTCS.Font = FontReg
            CoTCS.Color = Color.Black
            CoTCS.Align = eHoriAlign.Right
            CoTCS.Width = 80
            CoTCS.Bold = True

            ' The cell after the "TCS" label holds the Less description, followed by the Less
            ' amount. The TCS value itself is printed one row down in CoRnd, under this label.
            CoTCSAmount.Text = CoTCSAmount.GetCasing(LessDescription, eStrngCase.ProperWords)
            CoTCSAmount.Font = FontReg
            CoTCSAmount.Color = Color.Black
            CoTCSAmount.Align = eHoriAlign.Right
            CoTCSAmount.Width = 260

            CoLessAmt.Text = CoLessAmt.FormatDec(LessAmt, 2)
            CoLessAmt.Font = FontReg
            CoLessAmt.Color = Color.Black
            CoLessAmt.Align = eHoriAlign.Right
            CoLessAmt.Width = 80

            ' The widths are 90+90+90+90+80+260+80 = 780, matching the item-summary rows above.
            Dim LessRow As tDocuTbl = p.GetNew
            With LessRow
                .Cols.Add(CoTotFree)
                .Cols.Add(CoTotFrAmt)
                .Cols.Add(CoTotDisc)
                .Cols.Add(CoTotDiscAmount)
                .Cols.Add(CoTCS)
                .Cols.Add(CoTCSAmount)
                .Cols.Add(CoLessAmt)
            End With

            p.ToSummary(LessRow)

            Dim CoAdj As tDocuTbl = p.GetNew
            Dim CoAdjAmount As tDocuTbl = p.GetNew
            Dim CoRnd As tDocuTbl = p.GetNew
            Dim CoRndAmount As tDocuTbl = p.GetNew
            Dim CoRoundOff As tDocuTbl = p.GetNew


            CoAdj.Text = "Adjustment"
            CoAdj.Font = FontReg
            CoAdj.Color = Color.Black
            CoAdj.Align = eHoriAlign.Right
            CoAdj.Width = 270

            ' Overwritten with AdjAmt at CoAdjAmount's second assignment below before AdjRow is
            ' written. The same happens to the other cells of this row.
            CoAdjAmount.Text = CoAdjAmount.FormatDec(Math.Abs(TotIDiscCombAMt), 2)
            CoAdjAmount.Font = FontReg
            CoAdjAmount.Color = Color.Black
            CoAdjAmount.Align = eHoriAlign.Left
            CoAdjAmount.Width = 90

            CoRnd.Text = CoRnd.FormatDec(CessAmt, 2)
            CoRnd.Font = FontReg
            CoRnd.Color = Color.Black
            CoRnd.Align = eHoriAlign.Right
            CoRnd.Width = 80

            CoRndAmount.Text = CoRndAmount.FormatDec(LessAmt, 2)
            CoRndAmount.Font = FontReg
            CoRndAmount.Color = Color.Black
            CoRndAmount.Align = eHoriAlign.Right
            CoRndAmount.Width = 260

            CoRoundOff.Text = CoRoundOff.FormatDec(LessAmt, 2)
            CoRoundOff.Font = FontReg
            CoRoundOff.Color = Color.Black
            CoRoundOff.Align = eHoriAlign.Right
            CoRoundOff.Width = 80

            ' The widths are 270+90+80+260+80 = 780. The third cell sits under the TCS label of
            ' the row above and shows CessAmt, which holds the TCS amount.
            Dim AdjRow As tDocuTbl = p.GetNew
            With AdjRow
                .Cols.Add(CoAdj)
                .Cols.Add(CoAdjAmount)
                .Cols.Add(CoRnd)
                .Cols.Add(CoRndAmount)
                .Cols.Add(CoRoundOff)
            End With

            CoAdj.Text = p.GetCasing(AdjDescription, eStrngCase.ProperWords)
            CoAdjAmount.Text = p.FormatDec(AdjAmt, 2)
            CoRnd.Text = p.FormatDec(CessAmt, 2)
            CoRnd.Bold = True
            CoRndAmount.Text = "Round Off"
            CoRoundOff.Text = p.FormatDec(RoundOffAmt, 2)

            p.ToSummary(AdjRow)

            ' The LessRow cells are reused for the nett row. CoTotDisc is widened to 600 to hold
            ' remarks or the ledger balance, while CoTotFree and CoTotFrAmt are blanked and not
            ' added again.
            CoTotFree.Text = ""
            CoTotFree.Width = 5
            CoTotFrAmt.Text = ""
            CoTotFrAmt.Width = 5
            CoTotDisc.Text = ""
            CoTotDisc.Font = FontReg
            CoTotDisc.Color = Color.Black
            CoTotDisc.Align = eHoriAlign.Left
            CoTotDisc.Width = 600

            Dim tmpLastPay As Decimal
            ' With the balance option on, the message is built from the account's NetBalance and
            ' the journal remarks. A zero balance with remarks prints only the remarks, a non-zero
            ' balance without remarks prints only the balance, and both print the balance followed
            ' by " :: " and the remarks. When both are empty, the text stays blank from the reset
            ' above.
            If oOPTION1.PrintBalanceOnBill Then
                tmpLastPay = 0
                ' Unlike the header reads, this uses BsMaster.Current unguarded, so with the
                ' option on BsMaster must have a current row.
                tmpLastPay = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                If IsDBNull(tmpLastPay) Then
                Else
                    If tmpLastPay <> 0 Then
                        tmpLastPay = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                    Else
                        tmpLastPay = 0
                    End If
                End If

                If tmpLastPay = 0 And Len(Remarks) > 0 Then
                    CoTotDisc.Text = Remarks
                ElseIf Len(Remarks) = 0 And tmpLastPay <> 0 Then
                    CoTotDisc.Text = "Last ledger Balance is " + p.FormatDec(tmpLastPay, 2).ToString
                ElseIf tmpLastPay <> 0 And Len(Remarks) > 0 Then
                    CoTotDisc.Text = "Last ledger Balance is " + p.FormatDec(tmpLastPay, 2).ToString + " :: " + Remarks
                End If
            Else
                If Len(Remarks) > 0 Then
                    CoTotDisc.Text = Remarks
                Else
                    CoTotDisc.Text = ""
                End If
            End If

            CoTCS.Width = 100
            ' CoTCS and CoTCSAmount are reused once more to show the nett amount, taken from
            ' GrossAmt of the BsTran row, in bold.
            CoTCS.Text = "NETT (Round)"
            CoTCSAmount.Text = p.FormatDec(NettAmt, 2)
            CoTCSAmount.Bold = True

            Dim NettRow As tDocuTbl = p.GetNew
            With NettRow
                .Cols.Add(CoTotDisc)
                .Cols.Add(CoTCS)
                .Cols.Add(CoTCSAmount)
            End With
            p.ToSummary(NettRow)

            Dim CoRupees As tDocuTbl = p.GetNew
            Dim CoExcl As tDocuTbl = p.GetNew
            Dim CoCoName As tDocuTbl = p.GetNew

            ' NumSpell is applied to the nett amount. The 445-wide text cell is followed by the
            ' "E. & O. E." note and the right-aligned "For company" line, which has no width of
            ' its own.
            CoRupees.Text = CoRupees.NumSpell(Val(NettAmt))
            CoRupees.Font = FontReg
            CoRupees.Color = Color.Black
            CoRupees.Align = eHoriAlign.Left
            CoRupees.Width = 445

            CoExcl.Text = "E. & O. E."
            CoExcl.Font = FontReg
            CoExcl.Color = Color.Black
            CoExcl.Align = eHoriAlign.Left
            CoExcl.Width = 65

            CoCoName.Text = "For " + BusinessData.Options.Company.Name + Space(5)
            CoCoName.Font = New Font("Arial", 10, FontStyle.Bold)
            CoCoName.Color = Color.Black
            CoCoName.Align = eHoriAlign.Right

            Dim SignatoryRow As tDocuTbl = p.GetNew
            With SignatoryRow
                .Cols.Add(CoRupees)
                .Cols.Add(CoExcl)
                .Cols.Add(CoCoName)
            End With
            p.ToSummary(SignatoryRow)

            Dim coTerms As tDocuTbl = p.GetNew

            ' The user id and creation time come from the journal record. The user name is then
            ' looked up in the login connection's usr table using that id.
            Dim tmpUsr As Integer = 0
            tmpUsr = oSQL.Run.GetValue("Select create_user From journal where hID = " + journalID.ToString, eConnString.Bussiness)
            Dim tmpDt As Date = Now
            tmpDt = oSQL.Run.GetValue("Select createTime From journal where hID = " + journalID.ToString, eConnString.Bussiness)
            Dim tmpUser As String = ""
            tmpUser = oSQL.Run.GetValue("Select user_name From usr where user_id = " + tmpUsr.ToString, eConnString.MasterOrLogin)

            ' The footer picks the first applicable form. Bill remarks set in the options win.
            ' Otherwise, when lastPay is above zero, it shows the last payment amount, date and
            ' remarks. Failing both, it shows the creator with the creation time. Each form
            ' includes the creator's name only when one was found.
            If Len(oOPTION1.billRemarks) > 0 Then
                If String.IsNullOrEmpty(tmpUser) Then
                    coTerms.Text = "[Powered by Soldalix] ::  " + oOPTION1.billRemarks
                Else
                    coTerms.Text = "[Powered by Soldalix] :: Bill Prepared by : " + tmpUser.ToString.Trim + " ::  " + oOPTION1.billRemarks
                End If
            Else
                If lastPay > 0 Then
                    If String.IsNullOrEmpty(tmpUser) Then
                        ' The payment date prints as dd-MM-yyyy. The amount uses lastPay.ToString,
                        ' so it follows the current culture rather than FormatDec.
                        coTerms.Text = "[Powered by Soldalix] :: " + "Last payment received " + coTerms.RsSymbol.ToString + " " + lastPay.ToString + "  Date : " + TotPriorDue.ToString("dd-MM-yyyy") + " " + lastPayRem
                    Else
                        coTerms.Text = "[Powered by Soldalix] :: Bill Prepared by : " + tmpUser.ToString.Trim + ":: " + "Last payment received " + coTerms.RsSymbol.ToString + " " + lastPay.ToString + "  Date : " + TotPriorDue.ToString("dd-MM-yyyy") + " " + lastPayRem
                    End If
                Else
                    If String.IsNullOrEmpty(tmpUser) Then
                        coTerms.Text = "[Powered by Soldalix]"
                    Else
                        coTerms.Text = "[Powered by Soldalix] :: Bill Prepared by : " + tmpUser.ToString.Trim + " :: " + tmpDt.ToShortTimeString.ToString
                    End If
                End If
            End If
            coTerms.Font = FontReg
            coTerms.Color = Color.Black
            coTerms.Align = eHoriAlign.Left
            coTerms.Width = 700

            Dim TermsRow As tDocuTbl = p.GetNew
            With TermsRow
                .Cols.Add(coTerms)
            End With
            p.ToSummary(TermsRow)

            ' TableStop comes after the last ToSummary call and closes the document.
            p.TableStop()
            Return RepoStatus
        End Function
    End Class
End Namespace
