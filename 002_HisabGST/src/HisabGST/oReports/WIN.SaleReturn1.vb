' Builds a printable credit note for a sale return identified by a journal GUID, using the
' WinTable document builder. The voucher number, date and remarks come from the current row of
' BsMaster. The charges, round-off and descriptions come from the current row of BsTran, and item
' totals come from SQL aggregates over itemtran for the same GUID. Line items come from every row
' of BsItemLedger's underlying table. The layout runs in this order: title and four company/party
' rows, then a bold bordered column caption, then one row per item made by rewriting tHeader's
' cell text and adding it again, then summary rows made by rewriting shared cells before each
' ToSummary call.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.BusinessData.Options
Imports HisabSys.DataBase
Imports HisabSys.DataMaster
Imports HisabSys.DataBase.DatabaseSystem
Imports HisabSys.DocumentSystem
Imports HisabSys.ModuleSystem
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Cls
Imports HisabSys.oLIB.Dates
Imports HisabSys.oLIB.Numerical
Imports HisabSys.oLIB.Strings
Imports HisabSys.tSetup
Imports HisabSys.Reports
Imports HisabSys.IO

Namespace HisabGST.oReports
Partial Public Class WIN
#Region "Reports"
    ''' <summary>
    ''' When BsMaster or BsTran is Nothing or empty, the defaults declared below are printed.
    ''' BsItemLedger is read without a check, both for the party GSTN/DL and for the item loop, so
    ''' its DataSource must expose a Rows collection of DataRow.
    ''' </summary>
    Public Function SaleReturn1(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource,
                                ByVal BsItemLedger As BindingSource) As eRepoStatus
        ' tStatus is never reassigned, so the function returns eRepoStatus.NA. Page numbering is
        ' switched on, page 1 is skipped, the prefix is "Page :", the Y adjustment is 20, and the
        ' preview closes after printing.
        Dim tStatus As eRepoStatus = eRepoStatus.NA : Dim PgSett As New tPgSettings
        With PgSett : .SetPaper(.Papers.HisabBill) : .SetMargins(15, 10, 50, 25)
            .AutoPgNo.SwithOn = True : .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :" : .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True : End With : Dim Wn As New WinTable(PgSett, , WinTable.eWaitWindType.WaitWind)
        With Wn
            ' These defaults stay in place unless BsMaster holds at least one row. Only its
            ' Current row is read.
            Dim dr_amount As Decimal = 0 : Dim VouchNo As String = "" : Dim VouchDate As String = "" : Dim remarks As String = ""
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    dr_amount = BsMaster.Current("dr_amt") : VouchNo = BsMaster.Current("voucher_id")
                    VouchDate = .Tools.DateAny(BsMaster.Current("journal_dt")) : remarks = BsMaster.Current("journal_remarks")
                End If
            End If
            ' Every total and label below keeps its default (zero, empty, or "Add"/"Less") unless
            ' BsTran has a current row.
            Dim tGrossAmt As Decimal = 0 : Dim tAddAmt As Decimal = 0 : Dim tLessAmt As Decimal = 0 : Dim tRoundOffAmt As Decimal = 0
            Dim tSub1 As String = "" : Dim tSub2 As String = "" : Dim tCrGstn As String = "" : Dim tDlNo As String = ""
            Dim AddDescription As String = "Add" : Dim LessDescription As String = "Less" : Dim AdjDescription As String = ""
            Dim TotalAdjusments As String = "Adjustment"
            Dim AdjAmt As Decimal = 0 : Dim cntItems As Integer = 0
            Dim EDgst As Decimal = 0 : Dim tLessSaleVal As Decimal = 0 : Dim tLessSale_tf As Decimal = 0
            Dim tTaxAmt As Decimal = 0 : Dim tTotBillRate As Decimal = 0 : Dim tTotDiscs As Decimal = 0
            Dim tTradeDiscs As Decimal = 0 : Dim tItemDiscs As Decimal = 0
            Dim tAbove As String = ""
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    tGrossAmt = BsTran.Current("GrossAmt") : tAddAmt = BsTran.Current("AddAmt")
                    tLessAmt = BsTran.Current("LessAmt") : AdjAmt = BsTran.Current("AdjAmt")
                    tRoundOffAmt = BsTran.Current("RoundOffAmt") : tSub1 = BsTran.Current("T1") : tSub2 = BsTran.Current("T11")
                    ' The party GSTN and DL number come from BsItemLedger's current row, not from
                    ' BsTran, so the item ledger rows must carry CrAcGSTN and RegNo.
                    tCrGstn = BsItemLedger.Current("CrAcGSTN").ToString : tDlNo = BsItemLedger.Current("RegNo").ToString
                    ' SQL style 103 renders BillDate as dd/mm/yyyy, producing text such as "Bill
                    ' No : 12  Date : 05/03/2024". tAbove is set only when the lookup returns a
                    ' non-empty value; otherwise the "Adjusted Referance" line prints with nothing
                    ' after the label.
                    Dim Referance = DataMaster.oSQL.Run.GetValue("SELECT 'Bill No : ' + CONVERT(varchar(15), BillNo) + '  Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " & ToSave(journalGUID)) : If (Referance IsNot Nothing) AndAlso Len(Referance) > 0 Then tAbove = Referance.ToString
                    ' Each aggregate below filters itemtran by the same GUID, passed through
                    ' ToSave before concatenation. The count fills the item-count cell, which is
                    ' overwritten before it is ever added to the summary.
                    cntItems = DataMaster.oSQL.Run.GetValue("SELECT COUNT(ItemID) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    ' MRP times total quantity, summed across the journal's item rows.
                    tTotBillRate = DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*totqty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    ' The printed "Gross Total" is rate times quantity before discount and tax.
                    ' For example, items at 50 × 3 and 20 × 5 give 150 + 100 = 250.
                    tLessSaleVal = DataMaster.oSQL.Run.GetValue("SELECT SUM(billRate*qty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    EDgst = DataMaster.oSQL.Run.GetValue("SELECT SUM(EDamt*qty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    ' Free quantity valued at MRP.
                    tLessSale_tf = DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*freeqty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    ' Summed per-row tax, printed on the "GST (+)" summary row.
                    tTaxAmt = DataMaster.oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    ' Item discount applies the percent to the rate net of EDamt. For example,
                    ' idiscPercent 10, billRate 110, EDamt 10 and qty 3 give 10 × 100 × 3 × 0.01 =
                    ' 30.
                    tItemDiscs = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tTradeDiscs = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    ' The combined item and trade discount is printed on the "Discount (-)"
                    ' summary row.
                    tTotDiscs = tItemDiscs + tTradeDiscs
                    ' The prefix is added before the length test, so a blank AddDescription still
                    ' yields "Add " with a trailing space.
                    AddDescription = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    LessDescription = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    AdjDescription = BsTran.Current("AdjDescription").ToString.Trim
                    AddDescription = IIf(AddDescription.Length > 0, AddDescription, "Add")
                    LessDescription = IIf(LessDescription.Length > 0, LessDescription, "Less")
                    ' A blank or whitespace-only AdjDescription falls back to "Adjustment".
                    AdjDescription = IIf(AdjDescription.ToString.Trim.Length > 0, AdjDescription, "Adjustment")
                End If
            End If

            ' Base font is 9-point Arial; FontHead is the same face at 11 points and is used for
            ' the title.
            Dim Font As New Font("Arial", 9, FontStyle.Regular) : Dim FontHead = .Font2Font(Font, 11)
            Dim tCel As tDocuTbl, tCel1 As tDocuTbl, tCel2 As tDocuTbl, tCel3 As tDocuTbl, tCel4 As tDocuTbl, tCel5 As tDocuTbl, tCel6 As tDocuTbl
            Dim tCel7 As tDocuTbl
            Dim tRow_ As tDocuTbl, tRow_1 As tDocuTbl, tRow_2 As tDocuTbl, tRow_3 As tDocuTbl
            Dim tRow As tDocuTbl, tRow_1row As tDocuTbl, tRow_2row As tDocuTbl, tRow_3row As tDocuTbl
            Dim tTitle = .GetNew : With tTitle : .Text = "CREDIT NOTE" : .Font = FontHead : .Color = Color.Black : .Width = 80 : .Align = eHoriAlign.Center : End With
            ' The cells added to tHeader form eleven columns at indexes 0–10. Later code sets
            ' borders, fonts and text by those indexes, so reordering the Cols.Add calls shifts
            ' every column.
            Dim CellQty = .GetNew : Dim CellItem = .GetNew : Dim CellMfg = .GetNew : Dim CellBatch = .GetNew : Dim CellExp = .GetNew : Dim CellHSN = .GetNew : Dim CellMRP = .GetNew
            Dim CellRate = .GetNew : Dim CellDisc = .GetNew : Dim CellGst = .GetNew : Dim CellAmt = .GetNew : Dim CellSpare = .GetNew
            ' Column widths are 45, 200, 60, 100, 40, 40, 55, 55, 45, 50 and 85, totalling 775.
            With CellQty : .Text = "Qty." : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 45 : End With
            With CellItem : .Text = "  Description" : .Font = New Font("Arial", 8, FontStyle.Regular) : .Color = Color.Black : .Width = 200 : End With
            With CellMfg : .Text = "MFG" : .Font = Font : .Color = Color.Black : .Width = 60 : End With
            With CellBatch : .Text = "Batch" : .Font = Font : .Color = Color.Black : .Width = 100 : End With
            With CellExp : .Text = "Exp" : .Font = Font : .Width = 40 : End With
            With CellHSN : .Text = "HSN" : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 40 : End With
            With CellMRP : .Text = "MRP" : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 55 : End With
            With CellRate : .Text = "Rate" : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 55 : End With
            With CellDisc : .Text = "Disc%" : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 45 : End With
            With CellGst : .Text = "GST%" : .Font = New Font("Arial", 8, FontStyle.Regular) : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 50 : End With
            With CellAmt : .Text = "Amount" : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 85 : End With
            Dim tHeader = .GetNew : With tHeader : .Cols.Add(CellQty) : .Cols.Add(CellItem) : .Cols.Add(CellMfg) : .Cols.Add(CellBatch) : .Cols.Add(CellExp)
                .Cols.Add(CellHSN) : .Cols.Add(CellMRP) : .Cols.Add(CellRate) : .Cols.Add(CellDisc) : .Cols.Add(CellGst) : .Cols.Add(CellAmt)
                End With
            tRow = .GetNew() : tRow_1row = .GetNew() : tRow_2row = .GetNew() : tRow_3row = .GetNew()
            tCel = .GetNew() : tCel1 = .GetNew() : tCel2 = .GetNew() : tCel3 = .GetNew() : tCel4 = .GetNew() : tCel5 = .GetNew() : tCel6 = .GetNew() : tCel7 = .GetNew()
            ' Each header row pairs a 400-wide company cell on the left with a 100-wide voucher or
            ' party cell on the right.
            With tCel : .Text = BusinessData.Options.Company.Name : .Font = New Font("Arial", 12, FontStyle.Bold) : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 400 : End With
            With tCel1 : .Text = "CR Note No. " & VouchNo & "  CR Note Date : " & VouchDate
                .Font = New Font("Arial", 11, FontStyle.Bold) : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 100 : End With
            With tRow : .Cols.Add(tCel) : .Cols.Add(tCel1) : End With
            With tCel2 : .Text = BusinessData.Options.Company.Address1 : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 400 : End With
            ' The second and third right-hand lines show the BsTran fields T1 and T11.
            With tCel3 : .Text = tSub1 : .Font = New Font("Arial", 11, FontStyle.Bold) : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 100 : End With
            With tRow_1row : .Cols.Add(tCel2) : .Cols.Add(tCel3) : End With
            With tCel4 : .Text = BusinessData.Options.Company.Address2 : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 400 : End With
            With tCel5 : .Text = tSub2 : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 100 : End With
            With tRow_2row : .Cols.Add(tCel4) : .Cols.Add(tCel5) : End With
            With tCel6 : .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 400 : End With
            With tCel7
                ' The length test uses the trimmed value, but the untrimmed value is printed.
                ' Fifteen characters are labelled GSTN, ten are labelled PAN, and anything else
                ' prints "GSTN : N/A". In every case the DL suffix is appended only when RegNo is
                ' non-blank.
                If Len(tCrGstn.ToString.Trim) = 15 Then
                    .Text = "GSTN : " & tCrGstn & IIf(Len(tDlNo.Trim) > 0, " ::  DL : " & tDlNo, "")
                ElseIf Len(tCrGstn.ToString.Trim) = 10 Then
                    .Text = "PAN : " & tCrGstn & IIf(Len(tDlNo.Trim) > 0, " ::  DL : " & tDlNo, "")
                Else
                    .Text = "GSTN : N/A" & IIf(Len(tDlNo.Trim) > 0, " ::  DL : " & tDlNo, "")
                End If
                .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 100 : End With
            With tRow_3row : .Cols.Add(tCel6) : .Cols.Add(tCel7) : End With
            ' The order of these ToTable calls sets the top-to-bottom order of the header block.
            .ToTable(tTitle) : .ToTable(tRow) : .ToTable(tRow_1row) : .ToTable(tRow_2row) : .ToTable(tRow_3row)
            ' The clone is taken before the loop overwrites tHeader's cell text, so tItem keeps
            ' the column captions. Only the clone gets bold fonts and top/bottom borders.
            Dim tItem = .GetClone(tHeader) : Dim tFontBld = .Font2Font(Font, FontStyle.Bold)
            With tItem
                .Cols(0).CellBorder = eCellBorder.TopBottom : .Cols(1).CellBorder = eCellBorder.TopBottom : .Cols(2).CellBorder = eCellBorder.TopBottom
                .Cols(3).CellBorder = eCellBorder.TopBottom : .Cols(4).CellBorder = eCellBorder.TopBottom : .Cols(5).CellBorder = eCellBorder.TopBottom
                .Cols(6).CellBorder = eCellBorder.TopBottom : .Cols(7).CellBorder = eCellBorder.TopBottom : .Cols(8).CellBorder = eCellBorder.TopBottom
                .Cols(9).CellBorder = eCellBorder.TopBottom : .Cols(10).CellBorder = eCellBorder.TopBottom : End With
            With tItem : .Cols(0).Font = tFontBld : .Cols(1).Font = tFontBld : .Cols(2).Font = tFontBld : .Cols(3).Font = tFontBld
                .Cols(4).Font = tFontBld : .Cols(5).Font = tFontBld : .Cols(6).Font = tFontBld : .Cols(7).Font = tFontBld : .Cols(8).Font = tFontBld
                .Cols(9).Font = tFontBld : .Cols(10).Font = tFontBld : End With
            ' The title, header rows and caption are each added once to the table and also passed
            ' to ToRepeat.
            .ToTable(tItem) : .ToRepeat(tTitle) : .ToRepeat(tRow) : .ToRepeat(tRow_1row) : .ToRepeat(tRow_2row) : .ToRepeat(tRow_3row) : .ToRepeat(tItem)
            ' This loop reads the underlying table's Rows, so any Filter or Sort set on
            ' BsItemLedger does not affect which rows print or their order.
            For Each dr As DataRow In BsItemLedger.DataSource.Rows
                ' Quantity is shown with one decimal. The name is cut to 25 characters and
                ' indented by two spaces.
                Dim Cell1Txt As String = .FormatDec(dr("qty"), 1) : Dim Cell2Txt As String = "  " & oLIB.Strings.Left(dr("nm").ToString, 25)
                ' MFG is shortened to its first four characters when longer than four.
                Dim Cell3Txt As String = "" : If Len(dr("MFG").ToString) > 4 Then Cell3Txt = dr("MFG").ToString.Substring(0, 4) Else Cell3Txt = dr("MFG").ToString
                Dim Cell4Txt As String = dr("mybatch").ToString
                ' A DBNull expiry converts to an empty string, so the cell stays blank. Otherwise
                ' it is shown as MM/yy.
                Dim Cell5Txt As String = "" : If dr("expdt").ToString <> "" Then Cell5Txt = CDate(dr("expdt")).ToString("MM/yy") Else Cell5Txt = ""
                Dim Cell6Txt As String = "" : If dr("HSN").ToString.Trim = "" Then Cell6Txt = "" Else Cell6Txt = oLIB.Strings.Left(dr("hsn").ToString.Trim, 4)
                Dim Cell7Txt As String = .FormatDec(dr("mrpall"), 2) : Dim Cell8Txt As String = .FormatDec(dr("billrate"), 2)
                ' Disc% adds the absolute trade and item percents. For example, -5 and 2 show as
                ' 7.00.
                Dim Cell9Txt As String = .FormatDec(Math.Abs(dr("tradediscpercent")) + Math.Abs(dr("idiscPercent")), 2)
                ' The row amount is quantity times bill rate before discount and tax, the same
                ' basis as the Gross Total query. The Gross Total, however, comes from itemtran,
                ' not from these ledger rows.
                Dim Cell10Txt As String = .FormatDec(dr("taxpercent"), 1) : Dim Cell11Txt As String = .FormatDec(dr("qty") * dr("billrate"), 2)
                With tHeader : .Cols(0).Text = Cell1Txt : .Cols(1).Text = Cell2Txt : .Cols(2).Text = Cell3Txt
                    .Cols(3).Text = Cell4Txt : .Cols(4).Text = Cell5Txt : .Cols(5).Text = Cell6Txt : .Cols(6).Text = Cell7Txt
                    .Cols(7).Text = Cell8Txt : .Cols(8).Text = Cell9Txt : .Cols(9).Text = Cell10Txt : .Cols(10).Text = Cell11Txt
                    ' The Batch and HSN columns are flagged SkipAsNumber on every pass, and then
                    ' the rewritten tHeader is added as the next item row.
                    .Cols(3).SkipAsNumber = True : .Cols(5).SkipAsNumber = True : End With : .ToTable(tHeader)
            Next
            ' These four cells are rewritten and re-added through tRow_sum1 several times, so each
            ' ToSummary call must come after the text assignments it is meant to show.
            tRow_ = .GetNew : tRow_1 = .GetNew : tRow_2 = .GetNew : tRow_3 = .GetNew
            ' The summary widths are 300, 80, 320 and 80. "Tot Items" and the count are replaced
            ' before the row's first ToSummary call.
            With tRow_ : .Text = "Tot Items" : .Width = 300 : .Align = eHoriAlign.Right : End With
            With tRow_1 : .Text = .FormatDec(cntItems, 0) : .Width = 80 : End With
            With tRow_2 : .Text = "Gross Total" : .Align = eHoriAlign.Right : .Width = 320 : End With
            With tRow_3 : .Text = "" & Wn.FormatDec(tLessSaleVal, 2) : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 80 : End With
            Dim tRow_sum1 = .GetNew : With tRow_sum1 : .Cols.Add(tRow_) : .Cols.Add(tRow_1) : .Cols.Add(tRow_2) : .Cols.Add(tRow_3) : End With
            ' A rule line comes first. The first summary row then shows the Less description and
            ' amount on the left, with Gross Total on the right.
            .ToSummary(.Line(92, eHoriAlign.Left)) : tRow_.Text = .GetCasing(LessDescription, eStrngCase.ProperWords) : tRow_1.Text = .FormatDec(tLessAmt, 2)
            tRow_2.Text = .GetCasing("Gross Total", eStrngCase.ProperWords) : tRow_3.Text = "" & Wn.FormatDec(tLessSaleVal, 2)
            .ToSummary(tRow_sum1)
            ' The second summary row pairs the Add description and amount with "GST (+)" and the
            ' summed tax.
            tRow_.Text = .GetCasing(AddDescription, eStrngCase.ProperWords) : tRow_1.Text = .FormatDec(tAddAmt, 2) : tRow_2.Text = .GetCasing("GST (+)", eStrngCase.ProperWords)
            tRow_3.Text = .FormatDec(tTaxAmt, 2)
            .ToSummary(tRow_sum1)
            ' The second block uses the same 300/80/320/80 layout. Its first row leaves the left
            ' pair blank and shows the total discount.
            Dim tRow2_1 = .GetNew : Dim tRow2_2 = .GetNew : Dim tRow2_3 = .GetNew : Dim tRow2_4 = .GetNew : Dim tRow_sum2 = .GetNew : With tRow2_1 : .Text = ""
                .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 300 : End With
            With tRow2_2 : .Text = "" : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 80 : End With
            With tRow2_3 : .Text = .GetCasing("Discount (-)", eStrngCase.ProperWords) : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 320 : End With
            With tRow2_4 : .Text = .FormatDec(tTotDiscs, 2) : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Right : .Width = 80 : End With
            Dim tRowSum_3 = .GetNew : With tRowSum_3 : .Cols.Add(tRow2_1) : .Cols.Add(tRow2_2) : .Cols.Add(tRow2_3) : .Cols.Add(tRow2_4) : End With
            ' The row is then rewritten for Round Off and "NETT (Round)". The net figure is
            ' tGrossAmt, and it is bolded only after the discount row has been added.
            .ToSummary(tRowSum_3) : tRow2_1.Text = "Round Off" : tRow2_2.Text = .FormatDec(tRoundOffAmt, 2)
            tRow2_3.Text = "NETT (Round)" : tRow2_4.Text = .FormatDec(tGrossAmt, 2) : tRow2_4.Bold = True
            .ToSummary(tRowSum_3) : Dim tRow4_1 = .GetNew : Dim tRow4_2 = .GetNew : Dim tRow4_3 = .GetNew
            ' The net amount in words takes 445 of the width, beside a 65-wide "E. & O.E." cell.
            With tRow4_1 : .Text = .NumSpell(Val(tGrossAmt)) : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 445 : End With
            With tRow4_2 : .Text = "E. & O.E." : .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 65 : End With
            ' The signatory cell has no width set and carries five trailing spaces after the
            ' company name.
            With tRow4_3 : .Text = "For " & BusinessData.Options.Company.Name & Space(5) : .Font = New Font("Arial", 10, FontStyle.Bold) : .Color = Color.Black : .Align = eHoriAlign.Right : End With
            Dim tRow_sum4 = .GetNew : With tRow_sum4 : .Cols.Add(tRow4_1) : .Cols.Add(tRow4_2) : .Cols.Add(tRow4_3) : End With
            .ToSummary(tRow_sum4)
            Dim tRow5_1 = .GetNew()
            ' Remarks from BsMaster get their own 700-wide single-cell summary row.
            With tRow5_1 : .Text = "Remarks : " & remarks
                .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 700 : End With : Dim tRow_sum5 = .GetNew() : With tRow_sum5 : .Cols.Add(tRow5_1) : End With : .ToSummary(tRow_sum5)
            Dim tRow5_2 = .GetNew()
            ' The adjusted bill reference appears here, or the bare label when no AdjustedReturn
            ' row was found.
            With tRow5_2 : .Text = "Adjusted Referance : " & tAbove
                .Font = Font : .Color = Color.Black : .Align = eHoriAlign.Left : .Width = 700 : End With : Dim tRow_sum6 = .GetNew : With tRow_sum6 : .Cols.Add(tRow5_2) : End With : .ToSummary(tRow_sum6)
            ' TableStop ends the document build after the last summary row.
            .TableStop()
        End With : Return tStatus
    End Function

#End Region
End Class
End Namespace
