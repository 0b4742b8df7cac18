' Builds and prints a one-page-wide tax invoice for a sale journal through a WinTable report.
' Header values come from the current row of BsMaster and totals from the current row of BsTran.
' Per-bill aggregates come from SQL over itemtran, and one grid line is printed for each row of
' BsItemLedger's underlying table. The layout is built top to bottom: the title, three two-column
' header rows, a column-heading row, the item lines, then a summary row added with ToSummary
' before TableStop closes the table.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' journalID is used only to filter the itemtran queries; the binding sources must already be
    ''' positioned on the bill being printed, because only their Current rows are read.
    ''' </summary>
    Public Function SaleBill6(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
        Dim oRet As eRepoStatus = eRepoStatus.NA
        ' The page is 300 by 700 with 10-unit margins, turned landscape, and automatic page
        ' numbering is switched off.
        Dim oSett As New tPgSettings
        With oSett
            .SetPaper(300, 700)
            .SetMargins(10, 10, 10, 10)

            .AutoPgNo.SwithOn = False
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20

            .PageSettings.Landscape = True

            .ClosePreviewAfterPrint = True
        End With
        ' The WinTable is created with the thermometer-style wait window; every .GetNew, .ToTable
        ' and .FormatDec call inside this With block goes through it.
        Dim ot As New WinTable(oSett,, WinTable.eWaitWindType.WaitThermo)
        With ot
            Dim GdTotal As Decimal = 0D
            Dim memoNo As String = ""
            Dim memoDt As String = ""
            Dim narration As String = ""
            ' When BsMaster is missing or empty, the memo number, date, narration and grand total
            ' keep their empty or zero defaults, and the header prints blank values.
            If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                GdTotal = BsMaster.Current("dr_amt")
                memoNo = BsMaster.Current("voucher_id")
                memoDt = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                narration = BsMaster.Current("journal_remarks")
            End If

            Dim otherState As Boolean = False
            Dim grossAmt As Decimal = 0
            Dim addAmt As Decimal = 0
            Dim lessAmt As Decimal = 0
            Dim rOfAmt As Decimal = 0
            Dim cusName As String = ""
            Dim cusAddress As String = ""
            Dim cusRc As String = ""
            Dim AddDisp As String = "Add"
            Dim lessDisp As String = "Less"
            Dim rt As String = ""
            Dim adjDisp As String = "Adjustment"
            Dim adjAmt As Decimal = 0
            Dim totCount As Integer = 0
            Dim totTR As Decimal = 0
            Dim discount As Decimal = 0
            Dim tDiscount As Decimal = 0
            Dim TotDisc As Decimal = 0
            Dim totFR As Decimal = 0
            Dim totMRP As Decimal = 0
            Dim totED As Decimal = 0
            Dim totTAX As Decimal = 0
            Dim totAmount As Decimal = 0
            Dim pStyle As String = ""
            ' lastPayDt starts at the current time and keeps it when no earlier receipt or journal
            ' is found for the account.
            Dim lastPayDt As Date = Now
            Dim lastPayAmout As Decimal = 0
            Dim LastPayRemark As String = ""
            ' BsItemLedger is read without a Count check, so it must have a current row; its GSTN,
            ' other-state flag and RegNo are taken from whichever row is current.
            cusRc = BsItemLedger.Current("CrAcGSTN").ToString
            otherState = BsItemLedger.Current("OtherState")
            pStyle = BsItemLedger.Current("RegNo").ToString
            ' Every total, description and SQL lookup below depends on BsTran having rows; without
            ' them all amounts stay zero and the labels keep their plain defaults.
            If BsTran IsNot Nothing AndAlso BsTran.Count > 0 Then
                grossAmt = BsTran.Current("GrossAmt")
                addAmt = BsTran.Current("AddAmt")
                lessAmt = BsTran.Current("LessAmt")
                adjAmt = BsTran.Current("AdjAmt")
                rOfAmt = BsTran.Current("RoundOffAmt")
                cusName = BsTran.Current("T1")
                cusAddress = BsTran.Current("T11")

                ' All seven aggregates come from one grouped-less query over the journal's
                ' itemtran rows, so the reader yields a single row and the loop runs once. For
                ' example, mrpall 50 with totqty 4 adds 200 to totMRP.
                Dim strq As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                Using reader As SqlClient.SqlDataReader = oSQL.Run.Reader(strq)
                    If (reader.HasRows) Then
                        Do While reader.Read
                            totCount = reader("totCount")
                            totMRP = reader("totMRP")
                            totAmount = reader("totAmount")
                            totTR = reader("totTrade")
                            totED = reader("totED")
                            totFR = reader("totFree")
                            totTAX = reader("totTax")
                        Loop
                    End If
                End Using
                discount = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                tDiscount = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                TotDisc = discount + tDiscount

                AddDisp = "Add " & BsTran.Current("AddDescription").ToString.Trim
                lessDisp = "Less " & BsTran.Current("LessDescription").ToString.Trim
                adjDisp = BsTran.Current("AdjDescription").ToString.Trim

                AddDisp = IIf(AddDisp.Length > 0, AddDisp, "Add")
                lessDisp = IIf(lessDisp.Length > 0, lessDisp, "Less")
                adjDisp = IIf(adjDisp.Length > 0, adjDisp, "Adjustment")
                rt = BsItemLedger.Current("RouteName")

                If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                ' Finds the latest journal row for the same credit account whose entryScreen is
                ' 'Receive' or 'Journal'. Rows are ordered by journal_dt descending with top(1),
                ' so only the most recent entry sets the last-payment date, amount and remark.
                Using dtt As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                    If dtt.Rows.Count > 0 Then
                        lastPayDt = CDate(dtt.Rows(0)("journal_dt").ToString)
                        lastPayAmout = Val(dtt.Rows(0)("dr_amt").ToString)
                        LastPayRemark = dtt.Rows(0)("journal_remarks").ToString
                    End If
                End Using
                End If
            End If


            ' b1 is the default font resized to 11 and made bold; it is used only for the title,
            ' and all other cells use the default font.
            Dim fnt As Font = .FontDefault
            Dim b1 As Font = .Font2Font(fnt, 11, FontStyle.Bold)
            Dim th2 As tDocuTbl = .GetNew
            With th2
                .Text = "TAX INVOICE"
                .Font = b1
                .Align = 1

            End With
            .ToTable(th2)

            ' Each header row is a parent tDocuTbl holding two 340-wide child cells: company
            ' details on the left and memo or customer details on the right. The child cells are
            ' added to the parent in order before the parent goes to ToTable.
            Dim th As tDocuTbl = .GetNew
            Dim th05 As tDocuTbl = .GetNew
            With th05
                .Text = BusinessData.Options.Company.Name
                .Width = 340
                .Font = fnt
            End With
            Dim th06 As tDocuTbl = .GetNew
            With th06
                .Text = "Memo No. " & memoNo & "  Memo Date : " & memoDt
                .Width = 340
                .Font = fnt
            End With
            With th
                .Cols.Add(th05)
                .Cols.Add(th06)
            End With
            .ToTable(th)

            Dim th1 As tDocuTbl = .GetNew
            Dim th10 As tDocuTbl = .GetNew
            With th10
                .Text = BusinessData.Options.Company.Address1
                .Width = 340
                .Font = fnt
            End With
            Dim th11 As tDocuTbl = .GetNew
            With th11
                .Text = "To " & cusName
                .Width = 340
                .Font = fnt
            End With
            With th1
                .Cols.Add(th10)
                .Cols.Add(th11)
            End With
            .ToTable(th1)

            Dim th2r As tDocuTbl = .GetNew
            Dim th3r As tDocuTbl = .GetNew
            With th3r
                .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                .Width = 340
                .Font = fnt
                ' CellBorder 2 is set on the GSTN and address cells and on every column heading,
                ' but not on the two header rows above.
                .CellBorder = 2
            End With
            Dim th4r As tDocuTbl = .GetNew
            With th4r
                .Text = cusAddress
                .Width = 340
                .Font = fnt
                .CellBorder = 2
            End With
            With th2r
                .Cols.Add(th3r)
                .Cols.Add(th4r)
            End With
            .ToTable(th2r)


            ' The eight heading widths, 60+200+95+55+50+50+80+95 = 685, must match the eight
            ' data-cell widths set on th4 in the same order. Otherwise the item values will not
            ' sit under their headings.
            Dim th3 As tDocuTbl = .GetNew
            Dim th3a As tDocuTbl = .GetNew
            With th3a
                .Text = "Qty"
                .Width = 60
                .Font = fnt
                .Align = 1
                .CellBorder = 2
            End With
            Dim th30 As tDocuTbl = .GetNew
            With th30
                .Text = "  Description"
                .Width = 200
                .Font = fnt
                .Align = 0
                .CellBorder = 2
            End With
            Dim th30a As tDocuTbl = .GetNew
            With th30a
                .Text = "Batch"
                .Width = 95
                .Font = fnt
                .Align = 0
                .CellBorder = 2
            End With
            Dim th31 As tDocuTbl = .GetNew
            With th31
                .Text = "Rate"
                .Width = 55
                .Font = fnt
                .Align = 2
                .CellBorder = 2
            End With
            Dim th31a As tDocuTbl = .GetNew
            With th31a
                .Text = "Disc%"
                .Width = 50
                .Font = fnt
                .Align = 2
                .CellBorder = 2
            End With
            Dim th31b As tDocuTbl = .GetNew
            With th31b
                .Text = "GST%"
                .Width = 50
                .Font = fnt
                .Align = 2
                .CellBorder = 2
            End With
            Dim th31c As tDocuTbl = .GetNew
            With th31c
                .Text = "Nett Rt"
                .Width = 80
                .Font = fnt
                .Align = 2
                .CellBorder = 2
            End With
            Dim th32 As tDocuTbl = .GetNew
            With th32
                .Text = "Amount"
                .Width = 95
                .Font = fnt
                .Align = 2
                .CellBorder = 2
            End With


            With th3
                .Cols.Add(th3a)
                .Cols.Add(th30)
                .Cols.Add(th30a)
                .Cols.Add(th31)
                .Cols.Add(th31a)
                .Cols.Add(th31b)
                .Cols.Add(th31c)
                .Cols.Add(th32)
            End With
            .ToTable(th3)

            Dim th4 As tDocuTbl = .GetNew
            Dim th40 As tDocuTbl = .GetNew
            With th40
                .Width = 60
                .Font = fnt
                .DecPlace = 3
                .Align = 1
            End With
            Dim th4g As tDocuTbl = .GetNew
            With th4g
                .Width = 200
                .Font = fnt
                .Align = 0
            End With
            Dim th4h As tDocuTbl = .GetNew
            With th4h
                .Width = 95
                .Font = fnt
                .Align = 0
            End With

            Dim th41 As tDocuTbl = .GetNew
            With th41
                .Width = 55
                .Font = fnt
                .Align = 2
            End With
            Dim th41a As tDocuTbl = .GetNew
            With th41a
                .Width = 50
                .Font = fnt
                .Align = 2
            End With
            Dim th41b As tDocuTbl = .GetNew
            With th41b
                .Width = 50
                .Font = fnt
                .Align = 2
            End With
            Dim th41c As tDocuTbl = .GetNew
            With th41c
                .Width = 80
                .Font = fnt
                .Align = 2
            End With
            Dim th42 As tDocuTbl = .GetNew
            With th42
                .Width = 95
                .Font = fnt
                .Align = 2
            End With

            With th4
                .Cols.Add(th40)
                .Cols.Add(th4g)
                .Cols.Add(th4h)
                .Cols.Add(th41)
                .Cols.Add(th41a)
                .Cols.Add(th41b)
                .Cols.Add(th41c)
                .Cols.Add(th42)
            End With
            ' Iterates DataSource.Rows directly rather than the BindingSource, so every row of the
            ' underlying DataTable is printed, whatever filter or sort the BindingSource applies.
            For Each dr As DataRow In BsItemLedger.DataSource.Rows
                ' The same th4 object is reused for every item; only the texts of its eight cells
                ' change before each ToTable call.
                With th4
                    .Cols(0).Text = .FormatDec(dr("qty"), 3)
                    ' The two leading spaces line the name up with the indented "  Description"
                    ' heading, and the name is cut to 23 characters to fit the 200-wide column.
                    .Cols(1).Text = "  " & Left(dr("nm").ToString, 23)
                    .Cols(2).Text = Left(dr("mybatch").ToString.Trim, 10)
                    ' The batch is cut to 10 characters and marked SkipAsNumber so the cell is
                    ' handled as text even when the batch looks numeric.
                    .Cols(2).SkipAsNumber = True
                    .Cols(3).Text = .FormatDec(dr("billrate"), 2)
                    ' Disc% is the sum of the absolute trade and item percentages. For example, -2
                    ' and 5 print as 7.0.
                    .Cols(4).Text = .FormatDec(Math.Abs(dr("tradediscpercent")) + Math.Abs(dr("idiscPercent")), 1)
                    .Cols(5).Text = .FormatDec(dr("taxpercent"), 0)
                    ' Nett Rt is NetAmt divided by qty; NetAmt 236 and qty 4 print 59.00. A
                    ' quantity of zero or less leaves the cell blank, which avoids dividing by
                    ' zero.
                    If (dr("qty") > 0) Then
                        .Cols(6).Text = .FormatDec(dr("NetAmt") / dr("qty"), 2)
                    Else
                        .Cols(6).Text = ""
                    End If
                    .Cols(7).Text = .FormatDec(dr("NetAmt"), 2)
                End With
                .ToTable(th4)
            Next

            ' In the summary row, the "Gross" label is followed by BsMaster's dr_amt, and the
            ' "Nett Amt." label is followed by BsTran's GrossAmt, as the cells below are assigned.
            Dim th5 As tDocuTbl = .GetNew
            Dim th51 As tDocuTbl = .GetNew
            With th51
                .Text = "Gross"
                .Width = 50
                .Font = fnt
                .Align = 1
                .CellBorder = 1
            End With
            Dim th51a As tDocuTbl = .GetNew
            With th51a
                .Text = "Rs. " & .FormatDec(GdTotal, 2)
                .Width = 200
                .Font = fnt
                .Align = 0
                .CellBorder = 1
            End With
            Dim th52 As tDocuTbl = .GetNew
            With th52
                .Text = "GST"
                .Width = 80
                .Font = fnt
                .Align = 0
                .CellBorder = 1
            End With

            Dim th52a As tDocuTbl = .GetNew
            With th52a
                ' totTAX is the SUM(TaxAmt) from the itemtran aggregate query and stays 0 when
                ' BsTran had no rows.
                .Text = .FormatDec(totTAX, 2)
                .Width = 70
                .Font = fnt
                .Align = 2
                .CellBorder = 1
            End With
            Dim th52b As tDocuTbl = .GetNew
            With th52b
                .Text = "R.Off"
                .Width = 50
                .Font = fnt
                .Align = 2
                .CellBorder = 1
            End With
            Dim th53 As tDocuTbl = .GetNew
            With th53
                ' The round-off amount comes from BsTran's RoundOffAmt field.
                .Text = .FormatDec(rOfAmt, 2)
                .Width = 50
                .Font = fnt
                .Align = 2
                .CellBorder = 1
            End With
            Dim th54 As tDocuTbl = .GetNew
            With th54
                .Text = "Nett Amt."
                .Width = 80
                .Font = fnt
                .Align = 2
                .CellBorder = 1
            End With
            Dim th55 As tDocuTbl = .GetNew
            With th55
                .Text = .FormatDec(grossAmt, 2)
                .Width = 100
                .Font = fnt
                .Align = 2
                .CellBorder = 1
            End With


            ' The summary widths add up to 50+200+80+70+50+50+80+100 = 680, which is close to the
            ' 685 of the item grid but laid out in its own columns.
            With th5
                .Cols.Add(th51)
                .Cols.Add(th51a)
                .Cols.Add(th52)
                .Cols.Add(th52a)
                .Cols.Add(th52b)
                .Cols.Add(th53)
                .Cols.Add(th54)
                .Cols.Add(th55)
            End With
            ' The totals row is added with ToSummary instead of ToTable, and TableStop must come
            ' after it to finish the table.
            .ToSummary(th5)

            .TableStop()
        End With
        ' Success is returned whenever the build reaches this point; the NA value set at the start
        ' is never returned.
        oRet = eRepoStatus.Success
        Return oRet
    End Function
End Class
End Namespace
