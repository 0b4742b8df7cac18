' Builds a printable sales bill for one journal entry and reports success through an eRepoStatus
' value. Header values come from the current rows of three BindingSources, and totals come from
' the itemtran and journal tables through oSQL. A WinTable then receives the rows in order: a
' title, three two-column company and customer rows, an item header, one detail row per
' item-ledger row, and a summary footer. Item lines reuse a single tDocuTbl row whose cell texts
' are overwritten before each ToTable call.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class WIN
#Region "Sales Report"
    ''' <summary>
    ''' BsMaster supplies the memo number, memo date and gross amount. BsTran supplies the bill
    ''' totals and captions, and BsItemLedger supplies header fields plus every item line. journalID
    ''' filters all itemtran queries. The function returns eRepoStatus.Success once TableStop has
    ''' run; it never returns the NA it starts with, so a failing query or cast propagates as an
    ''' exception.
    ''' </summary>
    Public Function SaleBill22(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
        Dim oRet As eRepoStatus = eRepoStatus.NA

        ' Paper size and margins are passed as plain numbers. Landscape is set on the underlying
        ' PageSettings, and the preview is closed once printing completes.
        Dim Ps As New tPgSettings
        With Ps
            .SetPaper(300, 700)
            .SetMargins(10, 10, 10, 10)
            .AutoPgNo.SwithOn = False
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .PageSettings.Landscape = True
            .ClosePreviewAfterPrint = True
        End With
        ' Every row added inside this With block goes into this table, which carries the page
        ' settings built above.
        Dim oTbl As New WinTable(Ps, 0)
        With oTbl
            Dim T1 As Decimal = 0
            Dim T2 As String = ""
            Dim T3 As String = ""
            Dim msg As String = ""
            ' BsMaster is read only when it is present and has rows. Otherwise T1 stays 0 and the
            ' memo number and date stay empty, so the footer shows "Rs. 0.00" and the memo line
            ' shows blanks.
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    T1 = BsMaster.Current("dr_amt")
                    T2 = BsMaster.Current("voucher_id")
                    T3 = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    msg = BsMaster.Current("journal_remarks")
                End If
            End If
            'OtherState
            Dim IsOtherState As Boolean = False
            Dim aI As Decimal = 0
            Dim toInc As Decimal = 0
            Dim toDec As Decimal = 0
            Dim toAdj As Decimal = 0
            Dim BillPer As Decimal = 0
            Dim Customer As String = ""
            Dim RouteNM As String = ""
            Dim AddNM As String = "Add"
            Dim LessNM As String = "Less"
            Dim AdjNM As String = ""
            Dim AdrNM As String = "Adjustment"
            Dim CustGSTN As String = ""
            Dim qty As Decimal = 0
            Dim qtyFree As Integer = 0
            Dim TotDiscount As Decimal = 0
            Dim totSchePer As Decimal = 0
            Dim totTradeDisc As Decimal = 0
            Dim tottotSchePer As Decimal = 0
            Dim totTax As Decimal = 0
            Dim totAmount As Decimal = 0
            Dim UserName As String = ""
            Dim ckdt As Date = Now
            Dim ckamt As Decimal = 0
            Dim ckremk As String = ""
            ' BsItemLedger must be non-null and have a current row, because it is read here
            ' without the Nothing and Count checks used for the other two sources.
            CustGSTN = BsItemLedger.Current("CrAcGSTN").ToString
            IsOtherState = BsItemLedger.Current("OtherState")
            RouteNM = BsItemLedger.Current("RegNo").ToString
            ' When BsTran has a current row, GrossAmt, LessAmt and RoundOffAmt from it feed the
            ' summary row's Nett Amt., Extra Less and Round Off cells. T1 from it becomes the "To"
            ' customer line and T11 the name under it.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    aI = BsTran.Current("GrossAmt")
                    toInc = BsTran.Current("AddAmt")
                    toDec = BsTran.Current("LessAmt")
                    toAdj = BsTran.Current("AdjAmt") ' advance
                    BillPer = BsTran.Current("RoundOffAmt")
                    Customer = BsTran.Current("T1")
                    UserName = BsTran.Current("T11")

                    ' An aggregate query with no GROUP BY returns exactly one row. When no
                    ' itemtran rows match journalID, COUNT gives 0 and every SUM gives NULL, which
                    ' is why each read below maps DBNull to 0. journalID is an Integer, so the
                    ' interpolated text is only digits.
                    Dim SQL As String = $"SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = {journalID.ToString}"
                    Using RD As SqlClient.SqlDataReader = oSQL.Run.Reader(SQL)
                        If RD.HasRows Then
                            Do While RD.Read
                                ' Columns land in variables as follows: totCount goes to qtyFree,
                                ' totMRP to TotDiscount, totTrade to totTradeDisc, totED to
                                ' totSchePer and totFree to qty.
                                qtyFree = If(IsDBNull(RD("totCount")), 0, RD("totCount"))
                                TotDiscount = If(IsDBNull(RD("totMRP")), 0, RD("totMRP"))
                                totAmount = If(IsDBNull(RD("totAmount")), 0, RD("totAmount"))
                                totTradeDisc = If(IsDBNull(RD("totTrade")), 0, RD("totTrade"))
                                totSchePer = If(IsDBNull(RD("totED")), 0, RD("totED"))
                                qty = If(IsDBNull(RD("totFree")), 0, RD("totFree"))
                                totTax = If(IsDBNull(RD("totTax")), 0, RD("totTax"))
                            Loop
                        End If
                    End Using

                    ' Each discount amount is percent × (billRate − EDamt) × qty × 0.01, summed
                    ' over the journal's items. For example, 10% on billRate 120, EDamt 20 and qty
                    ' 5 gives 10 × 100 × 5 × 0.01 = 50.
                    Dim DiscPer As Decimal = oSQL.Run.GetValue($"SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = {journalID.ToString}")
                    Dim TradeDiscPer As Decimal = oSQL.Run.GetValue($"SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = {journalID.ToString}")
                    tottotSchePer = DiscPer + TradeDiscPer

                    ' The "Add " and "Less " prefixes are attached before the length test, so
                    ' those two captions are never empty. Only the adjustment caption falls back
                    ' to its default, when AdjDescription is blank or only spaces.
                    AddNM = "Add " & BsTran.Current("AddDescription").ToString.Trim 'AddDescription
                    LessNM = "Less " & BsTran.Current("LessDescription").ToString.Trim 'LessDescription
                    AdrNM = BsTran.Current("AdjDescription").ToString.Trim 'AdjDescription
                    AddNM = IIf(AddNM.Length > 0, AddNM, "Add")
                    LessNM = IIf(LessNM.Length > 0, LessNM, "Less")
                    AdrNM = IIf(AdrNM.Length > 0, AdrNM, "Adjustment")
                    AdjNM = BsItemLedger.Current("RouteName")
                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    ' Fetches the newest Receive or Journal entry for the master's credit account
                    ' by ordering on journal_dt descending and taking the top row. CrAccID goes
                    ' through Val and CLng, so non-numeric text becomes 0. With no match, ckdt
                    ' keeps Now and ckamt stays 0.
                    Using DT As DataTable = oSQL.openQuery($"select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID={CLng(Val(BsMaster.Current("CrAccID").ToString)).ToString} and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If DT.Rows.Count > 0 Then
                            ckdt = DT.Rows(0)("journal_dt").ToString
                            ckamt = Val(DT.Rows(0)("dr_amt").ToString)
                            ckremk = DT.Rows(0)("journal_remarks").ToString
                        End If
                    End Using
                    End If
                End If
            End If
            ' Font2 is the default font at size 11 in bold, used only for the title.
            Dim Font As Font = .FontDefault
            Dim Font2 As Font = .Font2Font(Font, 11, FontStyle.Bold)

            ' The title row is a single centred cell with no column list.
            Dim oRow As tDocuTbl = .GetNew
            With oRow
                .Text = "BILL / INVOICE"
                .Font = Font2
                .Align = eHoriAlign.Center
            End With
            .ToTable(oRow)

            ' Each of the next three rows pairs a company field on the left with a memo or
            ' customer field on the right, each 340 wide.
            oRow = .GetNew
            Dim cel1 As tDocuTbl = .GetNew
            With cel1
                .Text = BusinessData.Options.Company.Name
                .Width = 340
                .Font = Font
            End With
            Dim cel2 As tDocuTbl = .GetNew
            With cel2
                .Text = "Memo No. " & T2 & "  Memo Date : " & T3
                .Width = 340
                .Font = Font
            End With
            With oRow
                .Cols.Add(cel1)
                .Cols.Add(cel2)
            End With
            .ToTable(oRow)

            oRow = .GetNew
            cel1 = .GetNew
            With cel1
                .Text = BusinessData.Options.Company.Address1
                .Width = 340
                .Font = Font
            End With
            cel2 = .GetNew
            With cel2
                .Text = "To " & Customer
                .Width = 340
                .Font = Font
            End With
            With oRow
                .Cols.Add(cel1)
                .Cols.Add(cel2)
            End With
            .ToTable(oRow)

            ' The bottom border on both cells of this row separates the header block from the item
            ' columns.
            oRow = .GetNew
            cel1 = .GetNew
            With cel1
                .Text = BusinessData.Options.Company.Address2
                .Width = 340
                .Font = Font
                .CellBorder = eCellBorder.Bottom
            End With
            cel2 = .GetNew
            With cel2
                .Text = UserName
                .Width = 340
                .Font = Font
                .CellBorder = eCellBorder.Bottom
            End With
            With oRow
                .Cols.Add(cel1)
                .Cols.Add(cel2)
            End With
            .ToTable(oRow)


            ' Column widths are 60 + 450 + 80 + 95 = 685. The detail template below repeats the
            ' same widths so values line up under these captions.
            oRow = .GetNew
            cel1 = .GetNew
            With cel1
                .Text = "Qty"
                .Width = 60
                .Font = Font
                .Align = eHoriAlign.Center
                .CellBorder = eCellBorder.Bottom
            End With
            Dim cel2a As tDocuTbl = .GetNew
            With cel2a
                .Text = "  Description"
                .Width = 450
                .Font = Font
                .Align = eHoriAlign.Left
                .CellBorder = eCellBorder.Bottom
            End With
            Dim cel3 As tDocuTbl = .GetNew
            With cel3
                .Text = "Nett Rt"
                .Width = 80
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Bottom
            End With
            Dim cel4 As tDocuTbl = .GetNew
            With cel4
                .Text = "Amount"
                .Width = 95
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Bottom
            End With
            With oRow
                .Cols.Add(cel1)
                .Cols.Add(cel2a)
                .Cols.Add(cel3)
                .Cols.Add(cel4)
            End With
            .ToTable(oRow)

            ' The template's widths, fonts, alignment and decimal places are set only here. The
            ' loop changes nothing but cell texts before each ToTable call.
            oRow = .GetNew
            cel1 = .GetNew
            With cel1
                .Width = 60
                .Font = Font
                .DecPlace = 0
                .Align = eHoriAlign.Center
            End With
            cel2a = .GetNew
            With cel2a
                .Width = 450
                .Font = Font
                .Align = eHoriAlign.Left
            End With
            cel3 = .GetNew
            With cel3
                .Width = 80
                .Font = Font
                .Align = eHoriAlign.Right
            End With
            cel4 = .GetNew
            With cel4
                .Width = 95
                .Font = Font
                .Align = eHoriAlign.Right
            End With
            With oRow
                .Cols.Add(cel1)
                .Cols.Add(cel2a)
                .Cols.Add(cel3)
                .Cols.Add(cel4)
            End With

            ' Loops over every row of the underlying DataTable rather than the BindingSource's
            ' view, so a Filter or Sort on BsItemLedger does not change which lines print or their
            ' order.
            For Each rrw As DataRow In BsItemLedger.DataSource.Rows
                With oRow
                    .Cols(0).Text = .FormatDec(rrw("totqty"), 0)
                    .Cols(0).SkipAsNumber = True
                    .Cols(1).Text = "  " & rrw("nm").ToString.Trim
                    ' The net rate is NetAmt divided by totqty, and only when totqty is positive,
                    ' so zero or negative quantities leave the cell blank instead of dividing. For
                    ' example, NetAmt 250 with totqty 4 prints 62.50.
                    If rrw("totqty") > 0 Then .Cols(2).Text = .FormatDec(rrw("NetAmt") / rrw("totqty"), 2).ToString Else .Cols(2).Text = ""
                    .Cols(3).Text = .FormatDec(rrw("NetAmt"), 2)
                End With
                .ToTable(oRow)
            Next

            ' The footer has eight cells whose widths total 680. Gross shows T1 from BsMaster,
            ' Extra Less shows LessAmt, Round Off shows RoundOffAmt and Nett Amt. shows GrossAmt
            ' from BsTran. Each cell has a top border to close off the item lines.
            Dim oRow2 As tDocuTbl = .GetNew
            Dim cel21 As tDocuTbl = .GetNew
            With cel21
                .Text = "Gross"
                .Width = 50
                .Font = Font
                .Align = eHoriAlign.Center
                .CellBorder = eCellBorder.Top
            End With
            Dim cel22 As tDocuTbl = .GetNew
            With cel22
                .Text = "Rs. " & .FormatDec(T1, 2)
                .Width = 100
                .Font = Font
                .Align = eHoriAlign.Left
                .CellBorder = eCellBorder.Top
            End With
            Dim cel23 As tDocuTbl = .GetNew
            With cel23
                .Text = " Extra Less : "
                .Width = 130
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Top
            End With
            Dim cel24 As tDocuTbl = .GetNew
            With cel24
                .Text = .FormatDec(toDec, 2)
                .Width = 70
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Top
            End With
            Dim cel25 As tDocuTbl = .GetNew
            With cel25
                .Text = "Round Off"
                .Width = 100
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Top
            End With
            Dim cel26 As tDocuTbl = .GetNew
            With cel26
                .Text = .FormatDec(BillPer, 2)
                .Width = 50
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Top
            End With
            Dim cel27 As tDocuTbl = .GetNew
            With cel27
                .Text = "Nett Amt."
                .Width = 80
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Top
            End With
            Dim cel28 As tDocuTbl = .GetNew
            With cel28
                .Text = .FormatDec(aI, 2)
                .Width = 100
                .Font = Font
                .Align = eHoriAlign.Right
                .CellBorder = eCellBorder.Top
            End With
            With oRow2
                .Cols.Add(cel21)
                .Cols.Add(cel22)
                .Cols.Add(cel23)
                .Cols.Add(cel24)
                .Cols.Add(cel25)
                .Cols.Add(cel26)
                .Cols.Add(cel27)
                .Cols.Add(cel28)
            End With
            ' The footer goes through ToSummary rather than ToTable. TableStop has to come after
            ' every row and the summary have been added.
            .ToSummary(oRow2)

            .TableStop()
        End With

        ' Success is returned unconditionally once the table is stopped.
        oRet = eRepoStatus.Success
        Return oRet
    End Function


#End Region
End Class
End Namespace
