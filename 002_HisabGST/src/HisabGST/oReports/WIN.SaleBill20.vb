' Builds a printable sale bill (cash memo) for one journal as a table of rows: a header with
' company and buyer details, one line per item, then a block of summary amounts. Values come from
' three binding sources plus queries on itemtran and journal keyed by the journal ID. The master
' row gives the voucher number, date and bill amount. The transaction row gives the add, less and
' round-off amounts and the buyer text. The item ledger's current row gives party details, and its
' underlying table supplies the item lines. Each row is a tDocuTbl taken from the WinTable with
' GetNew and handed back with ToTable, or with ToSummary for the closing block, and TableStop ends
' the table.
Imports HisabSys
Imports HisabSys.ZENVAREX
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' Returns Success whenever it runs to the end; errors from data access or missing columns
    ''' propagate to the caller. BsMaster and BsTran may be Nothing or empty, and their values then
    ''' keep the defaults set below. BsItemLedger is read without such a check, so it must have a
    ''' current row and a DataTable as its DataSource.
    ''' </summary>
    Public Function SaleBill20(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
        Dim stat As eRepoStatus = eRepoStatus.NA
        ' Page setup for the bill: 640 by 800 paper, automatic page numbering switched off, and
        ' the preview closes once printing is done.
        Dim pgset As New tPgSettings
        With pgset
            .SetPaper(640, 800)
            .SetMargins(10, 190, 10, 10)
            .AutoPgNo.SwithOn = False
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.AdjustY = 20
            .PageSettings.Landscape = False
            .ClosePreviewAfterPrint = True
        End With
        ' Every row and cell below is created from this builder, and rows reach the page only
        ' through its ToTable and ToSummary calls, in the order those calls are made.
        Dim wt As New WinTable(pgset, 0)
        Dim billDisc As Decimal
        billDisc = 0
        Dim remarks As String

        Dim inv As String = ""
        Dim invDate As String = ""
        remarks = ""
        ' With no master row the invoice number, date and remarks stay empty and billDisc stays
        ' zero, so the header and the Gross Amt. line still print.
        If Not BsMaster Is Nothing Then
            If BsMaster.Count > 0 Then
                ' dr_amt from the master journal row is the figure printed beside the "Gross Amt."
                ' label in the summary block.
                billDisc = BsMaster.Current("dr_amt")
                inv = BsMaster.Current("voucher_id")
                invDate = wt.Tools.DateAny(BsMaster.Current("journal_dt"))
                remarks = BsMaster.Current("journal_remarks")
            End If
        End If
        Dim salesMan As Boolean = False
        Dim grossAmt, addChg, lessChg, roundOff As Decimal
        grossAmt = 0 : addChg = 0 : lessChg = 0 : roundOff = 0
        Dim R1, R2 As String
        R1 = "" : R2 = ""
        Dim addDesc, lessDesc, adjustmentDesc As String
        Dim route As String
        addDesc = "Add" : lessDesc = "Less" : route = "" : adjustmentDesc = "Adjustment"
        Dim gstNo As String = ""
        Dim regNo As String = ""

        Dim adjAmt As Decimal
        adjAmt = 0
        ' The current item-ledger row is read unconditionally; ToString turns the GSTN and
        ' registration values into text, while OtherState is assigned straight to a Boolean and so
        ' must hold a value convertible to one.
        gstNo = BsItemLedger.Current("CrAcGSTN").ToString()
        salesMan = BsItemLedger.Current("OtherState")
        regNo = BsItemLedger.Current("RegNo").ToString()
        Dim totalItems As Integer = 0
        Dim totalMRP, totalED, totalFree, totalTax, grandTotal, billRate, totalTD As Decimal
        totalMRP = 0 : totalED = 0 : totalFree = 0 : totalTax = 0 : grandTotal = 0
        Dim spDiskP, tdiskP As Decimal
        spDiskP = 0 : tdiskP = 0
        billRate = 0 : totalTD = 0
        Dim lastBillDate As Date = Now
        Dim lastBillAmt As Decimal = 0
        Dim lastBillRemarks As String = ""
        If Not BsTran Is Nothing Then
            If BsTran.Count > 0 Then
                ' When a transaction row exists, GrossAmt, AddAmt, LessAmt and RoundOffAmt feed
                ' the summary lines, and T1 and T11 become the two parts of the buyer line.
                grossAmt = BsTran.Current("GrossAmt")
                addChg = BsTran.Current("AddAmt")
                lessChg = BsTran.Current("LessAmt")
                adjAmt = BsTran.Current("AdjAmt")
                roundOff = BsTran.Current("RoundOffAmt")
                R1 = BsTran.Current("T1")
                R2 = BsTran.Current("T11")
                Dim q As String = "SELECT COUNT(ItemID) as totCount," +
                    "SUM(mrpall*totqty) as totMRP," +
                    "SUM(NetAmt) as totAmount," +
                    "SUM(billRate*qty) as totTrade," +
                    "SUM(EDamt*qty) as totED," +
                    "SUM(mrpall*freeqty) as totFree," +
                    "SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " + journalID.ToString
                Using dr As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(q)
                    If dr.HasRows Then
                        Do While dr.Read
                            totalItems = CType(dr("totCount"), Integer)
                            totalMRP = dr("totMRP")
                            grandTotal = dr("totAmount")
                            billRate = dr("totTrade")
                            totalED = dr("totED")
                            totalFree = dr("totFree")
                            totalTax = dr("totTax")
                        Loop
                    End If
                End Using
                spDiskP = CType(DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) " +
                                                 "FROM itemtran WHERE journalID = " + journalID.ToString), Decimal)
                tdiskP = CType(DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) " +
                                                "FROM itemtran WHERE journalID = " + journalID.ToString), Decimal)
                totalTD = spDiskP + tdiskP

                addDesc = "Add " + BsTran.Current("AddDescription").ToString.Trim
                lessDesc = "Less " + BsTran.Current("LessDescription").ToString.Trim
                ' A blank AdjDescription falls back to the word "Adjustment".
                adjustmentDesc = BsTran.Current("AdjDescription").ToString.Trim
                addDesc = IIf(addDesc.Length > 0, addDesc, "Add")
                lessDesc = IIf(lessDesc.Length > 0, lessDesc, "Less")
                adjustmentDesc = IIf(adjustmentDesc.Length > 0, adjustmentDesc, "Adjustment")
                ' RouteName is read only when BsTran has a row, otherwise route stays empty.
                route = BsItemLedger.Current("RouteName")
                If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks " +
                                                         "from journal where CrAccID=" + BsMaster.Current("CrAccID").ToString +
                                                        " and (entryScreen='Receive' or entryScreen='Journal')" +
                                                         " order by journal_dt desc", -100)
                    If dt.Rows.Count > 0 Then
                        lastBillDate = CDate(dt.Rows(0)("journal_dt").ToString)
                        lastBillAmt = Val(dt.Rows(0)("dr_amt").ToString)
                        lastBillRemarks = dt.Rows(0)("journal_remarks").ToString
                    End If
                End Using
                End If
            End If
        End If
        ' F12 and F12n are built with the same size and style; F12 is used for headings and
        ' totals, F12n for the address lines, body cells and the add, less and round-off labels.
        Dim F24 As Font = Fonts.Siyam(14, FontStyle.Bold)
        Dim F12 As Font = Fonts.Siyam(10, FontStyle.Regular)
        Dim F12b As Font = Fonts.Siyam(10, FontStyle.Bold)
        Dim F12n As Font = Fonts.Siyam(10, FontStyle.Regular)

        Dim tD As tDocuTbl
        tD = wt.GetNew
        With tD
            ' Company name and both address lines come from the business options and print centred
            ' across the table.
            .Text = BusinessData.Options.Company.Name
            .Font = F24 : .Align = eHoriAlign.Center
        End With
        wt.ToTable(tD)

        tD = wt.GetNew
        With tD
            .Text = BusinessData.Options.Company.Address1
            .Font = F12n : .Align = eHoriAlign.Center
        End With
        wt.ToTable(tD)

        tD = wt.GetNew
        With tD
            .Text = BusinessData.Options.Company.Address2
            .Font = F12n : .Align = eHoriAlign.Center
            ' The bottom border under the second address line rules off the company block from the
            ' bill details.
            .CellBorder = eCellBorder.Bottom
        End With
        wt.ToTable(tD)

        tD = wt.GetNew
        With tD
            ' Bengali caption for the bill or cash memo number, followed by the date; both parts
            ' are empty when BsMaster had no row.
            .Text = "বিল / ক্যাশ মেমো : " + inv + "   Date : " + invDate
            .Width = 300
            .Font = F12 : .Align = eHoriAlign.Center
        End With
        wt.ToTable(tD, 3)

        tD = wt.GetNew
        With tD
            ' Buyer line: the comma is added only when R2 has non-blank text, so R1 "Shop" with R2
            ' "Main Road" prints "Shop, Main Road", and a blank R2 prints just "Shop".
            .Text = "ক্রেতা : " + R1 + IIf(Len(R2.Trim) > 0, ", ", "") + R2
            .Width = 300
            .Font = F12 : .Align = eHoriAlign.Center : .CellBorder = eCellBorder.Bottom
        End With
        wt.ToTable(tD)

        ' Column heading row; widths 170, 60, 10, 50, 70 and 90 add to 450, and the body row below
        ' uses the same widths so headings sit over their values.
        Dim row2 As tDocuTbl = wt.GetNew
        Dim dA As tDocuTbl = wt.GetNew

        With dA
            .Text = "Description"
            .Width = 170 : .Font = F12 : .Align = eHoriAlign.Left : .CellBorder = eCellBorder.Bottom
        End With
        Dim gQty As tDocuTbl = wt.GetNew
        With gQty
            .Text = "Qty"
            .Width = 60 : .Font = F12 : .Align = eHoriAlign.Right : .CellBorder = eCellBorder.Bottom
        End With
        Dim eQty As tDocuTbl = wt.GetNew
        With eQty
            .Text = ""
            .Width = 10 : .Font = F12 : .Align = eHoriAlign.Left : .CellBorder = eCellBorder.Bottom
        End With
        Dim dUnit As tDocuTbl = wt.GetNew
        With dUnit
            .Text = "Unit"
            .Width = 50 : .Font = F12 : .Align = eHoriAlign.Left : .CellBorder = eCellBorder.Bottom
        End With
        Dim dRate As tDocuTbl = wt.GetNew
        With dRate
            .Text = "Nett Rt"
            .Width = 70 : .Font = F12 : .Align = eHoriAlign.Right : .CellBorder = eCellBorder.Bottom
        End With
        Dim dAmt As tDocuTbl = wt.GetNew
        With dAmt
            .Text = "Amount"
            .Width = 90 : .Font = F12 : .Align = eHoriAlign.Right : .CellBorder = eCellBorder.Bottom
        End With
        With row2
            .Cols.Add(dA)
            .Cols.Add(gQty)
            .Cols.Add(eQty)
            .Cols.Add(dUnit)
            .Cols.Add(dRate)
            .Cols.Add(dAmt)
        End With
        wt.ToTable(row2)


        ' Body row template, built once with the heading widths; the quantity cell is set to three
        ' decimal places.
        Dim row3 As tDocuTbl = wt.GetNew
        Dim dA1 As tDocuTbl = wt.GetNew

        With dA1
            .Width = 170 : .Font = F12n : .Align = eHoriAlign.Left
        End With
        Dim gQty2 As tDocuTbl = wt.GetNew
        With gQty2
            .Width = 60 : .Font = F12n : .Align = eHoriAlign.Right : .DecPlace = 3
        End With
        Dim eQty2 As tDocuTbl = wt.GetNew
        With eQty2
            .Width = 10 : .Font = F12n : .Align = eHoriAlign.Left
        End With
        Dim dUnit2 As tDocuTbl = wt.GetNew
        With dUnit2
            .Width = 50 : .Font = F12n : .Align = eHoriAlign.Left
        End With


        Dim dRate2 As tDocuTbl = wt.GetNew
        With dRate2
            .Width = 70 : .Font = F12n : .Align = eHoriAlign.Right
        End With
        Dim dAmt2 As tDocuTbl = wt.GetNew
        With dAmt2
            .Width = 90 : .Font = F12n : .Align = eHoriAlign.Right
        End With
        With row3
            .Cols.Add(dA1)
            .Cols.Add(gQty2)
            .Cols.Add(eQty2)
            .Cols.Add(dUnit2)
            .Cols.Add(dRate2)
            .Cols.Add(dAmt2)
        End With

        ' Iterates every row of the DataTable behind BsItemLedger, not only its current row, and
        ' refills the same row3 cells for each item before passing it to ToTable.
        For Each itemRow As DataRow In BsItemLedger.DataSource.Rows
            With row3
                .Cols(0).Text = itemRow("itemAlias").Left(23)
                .Cols(1).Text = .FormatDec(itemRow("qty"), 3)
                .Cols(2).Text = ""
                ' The unit symbol is trimmed before Left is applied with a length of 10.
                .Cols(3).Text = ModuleSystem.Left(itemRow("UnitSymbol").ToString.Trim, 10)
                .Cols(3).SkipAsNumber = True
                ' Net rate is line amount over quantity, e.g. NetAmt 250 with qty 2.5 gives
                ' 100.00; a zero or negative quantity leaves the rate blank instead of dividing.
                If itemRow("qty") > 0 Then
                    .Cols(4).Text = .FormatDec(itemRow("NetAmt") / itemRow("qty"), 2)
                Else
                    .Cols(4).Text = ""
                End If
                .Cols(5).Text = .FormatDec(itemRow("NetAmt"), 2)
            End With
            wt.ToTable(row3, 2)
        Next

        ' Summary row layout: 170, 70 and 10 of empty padding, then a 100-wide label and a
        ' 100-wide value, totalling 450 so the value column ends at the same right edge as the
        ' Amount column.
        Dim rowT1 As tDocuTbl = wt.GetNew
        Dim dA11 As tDocuTbl = wt.GetNew

        With dA11
            .Text = "" : .Width = 170 : .Font = F12 : .Align = eHoriAlign.Left
            ' The top border on each cell of this first summary row draws the rule under the item
            ' lines.
            .CellBorder = eCellBorder.Top
        End With
        Dim gQty21 As tDocuTbl = wt.GetNew
        With gQty21
            .Text = "" : .Width = 70 : .Font = F12 : .Align = eHoriAlign.Left
            .CellBorder = eCellBorder.Top
        End With
        Dim eQty21 As tDocuTbl = wt.GetNew
        With eQty21
            .Text = ""
            .Width = 10 : .Font = F12 : .Align = eHoriAlign.Right
            .CellBorder = eCellBorder.Top
        End With
        Dim dUnit21 As tDocuTbl = wt.GetNew
        With dUnit21
            .Text = "Gross Amt." : .Width = 100 : .Font = F12 : .Align = eHoriAlign.Right
            .CellBorder = eCellBorder.Top
        End With
        Dim dRate21 As tDocuTbl = wt.GetNew
        With dRate21
            ' Shows billDisc, the master dr_amt value, beside the "Gross Amt." label; it is zero
            ' when BsMaster had no row.
            .Text = .FormatDec(billDisc, 2)
            .Width = 100 : .Font = F12 : .Align = eHoriAlign.Right
            .CellBorder = eCellBorder.Top
        End With
        With rowT1
            .Cols.Add(dA11)
            .Cols.Add(gQty21)
            .Cols.Add(eQty21)
            .Cols.Add(dUnit21)
            .Cols.Add(dRate21)
        End With


        Dim rowT2 As tDocuTbl = wt.GetNew
        Dim dA111 As tDocuTbl = wt.GetNew

        With dA111
            .Text = ""
            .Width = 170 : .Font = F12 : .Align = eHoriAlign.Left
        End With
        Dim gQty211 As tDocuTbl = wt.GetNew
        With gQty211
            .Text = ""
            .Width = 70 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim eQty211 As tDocuTbl = wt.GetNew
        With eQty211
            .Text = ""
            .Width = 10 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim dUnit211 As tDocuTbl = wt.GetNew
        With dUnit211
            ' Label is "Add" plus the trimmed AddDescription, paired with AddAmt from the
            ' transaction row.
            .Text = addDesc
            .Width = 100 : .Font = F12n : .Align = eHoriAlign.Right
        End With
        Dim dRate211 As tDocuTbl = wt.GetNew
        With dRate211
            .Text = .FormatDec(addChg, 2)
            .Width = 100 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        With rowT2
            .Cols.Add(dA111)
            .Cols.Add(gQty211)
            .Cols.Add(eQty211)
            .Cols.Add(dUnit211)
            .Cols.Add(dRate211)
        End With

        Dim rowT3 As tDocuTbl = wt.GetNew
        Dim dA1111 As tDocuTbl = wt.GetNew

        With dA1111
            .Text = ""
            .Width = 170 : .Font = F12 : .Align = eHoriAlign.Left
        End With
        Dim gQty2111 As tDocuTbl = wt.GetNew
        With gQty2111
            .Text = ""
            .Width = 70 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim eQty2111 As tDocuTbl = wt.GetNew
        With eQty2111
            .Text = ""
            .Width = 10 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim dUnit2111 As tDocuTbl = wt.GetNew
        With dUnit2111
            ' Label is "Less" plus the trimmed LessDescription, paired with LessAmt.
            .Text = lessDesc
            .Width = 100 : .Font = F12n : .Align = eHoriAlign.Right
        End With
        Dim dRate2111 As tDocuTbl = wt.GetNew
        With dRate2111
            .Text = .FormatDec(lessChg, 2)
            .Width = 100 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        With rowT3
            .Cols.Add(dA1111)
            .Cols.Add(gQty2111)
            .Cols.Add(eQty2111)
            .Cols.Add(dUnit2111)
            .Cols.Add(dRate2111)
        End With

        Dim rowT4 As tDocuTbl = wt.GetNew
        Dim dA11111 As tDocuTbl = wt.GetNew

        With dA11111
            .Text = ""
            .Width = 170 : .Font = F12 : .Align = eHoriAlign.Left
        End With
        Dim gQty21111 As tDocuTbl = wt.GetNew
        With gQty21111
            .Text = ""
            .Width = 70 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim eQty21111 As tDocuTbl = wt.GetNew
        With eQty21111
            .Text = ""
            .Width = 10 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim dUnit21111 As tDocuTbl = wt.GetNew
        With dUnit21111
            .Text = "Round off"
            .Width = 100 : .Font = F12n : .Align = eHoriAlign.Right
        End With
        Dim dRate21111 As tDocuTbl = wt.GetNew
        With dRate21111
            ' Round-off amount from RoundOffAmt, zero when BsTran had no row.
            .Text = .FormatDec(roundOff, 2)
            .Width = 100 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        With rowT4
            .Cols.Add(dA11111)
            .Cols.Add(gQty21111)
            .Cols.Add(eQty21111)
            .Cols.Add(dUnit21111)
            .Cols.Add(dRate21111)
        End With

        Dim rowT5 As tDocuTbl = wt.GetNew
        Dim dA111111 As tDocuTbl = wt.GetNew

        With dA111111
            ' Footer credit text sits in the empty first column of the final summary row, level
            ' with the bold Nett Amount.
            .Text = "Powered by Soldalix"
            .Width = 170 : .Font = F12 : .Align = eHoriAlign.Left
        End With
        Dim gQty211111 As tDocuTbl = wt.GetNew
        With gQty211111
            .Text = ""
            .Width = 70 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim eQty211111 As tDocuTbl = wt.GetNew
        With eQty211111
            .Text = ""
            .Width = 10 : .Font = F12 : .Align = eHoriAlign.Right
        End With
        Dim dUnit211111 As tDocuTbl = wt.GetNew
        With dUnit211111
            .Text = "Nett Amount"
            .Width = 100 : .Font = F12b : .Align = eHoriAlign.Right
            .CellBorder = eCellBorder.Top
        End With
        Dim dRate211111 As tDocuTbl = wt.GetNew
        With dRate211111
            ' The bold total shows the transaction row's GrossAmt, with a top border over label
            ' and value to separate it from the lines above.
            .Text = .FormatDec(grossAmt, 2)
            .Width = 100 : .Font = F12b : .Align = eHoriAlign.Right
            .CellBorder = eCellBorder.Top
        End With
        With rowT5
            .Cols.Add(dA111111)
            .Cols.Add(gQty211111)
            .Cols.Add(eQty211111)
            .Cols.Add(dUnit211111)
            .Cols.Add(dRate211111)
        End With

        ' The summary rows print in the order of these calls, and TableStop follows the last one.
        wt.ToSummary(rowT1)
        wt.ToSummary(rowT2)
        wt.ToSummary(rowT3)

        wt.ToSummary(rowT4)
        wt.ToSummary(rowT5)
        wt.TableStop()
        stat = eRepoStatus.Success
        Return stat
    End Function
End Class
End Namespace
