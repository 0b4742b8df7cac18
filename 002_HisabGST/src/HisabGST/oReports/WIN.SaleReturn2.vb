' Builds and prints a credit note for one sale-return journal using the Reports.WinTable engine.
' Header values come from the current rows of the master, transaction and item-ledger binding
' sources, and scalar SQL lookups keyed by journalGUID or account ID supply totals, party licence
' data and the adjusted-bill reference. The layout is made of tDocuTbl cells from GetNew, grouped
' into rows through Cols.Add. Rows go to the table with ToTable for body lines, ToRepeat for the
' per-page header and ToSummary for the footer. TableStop is called once at the end, after every
' row has been added.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB

Namespace HisabGST.oReports
Partial Public Class WIN

    Public Function SaleReturn2(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
        ' Rt is not reassigned anywhere below, so the function returns eRepoStatus.NA.
        Dim Rt As eRepoStatus = eRepoStatus.NA
        Dim PgSet As New Reports.tPgSettings
        With PgSet
            .SetPaper(.Papers.HisabBill)
            .SetMargins(15, 10, 50, 25)
            ' Automatic page numbers are enabled but left off the first page. They carry the
            ' prefix "Page :" and a vertical adjustment of 20.
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With

        ' Every header, detail and footer row below is added to this one table. It is built from
        ' the page settings above.
        Dim Tab As New Reports.WinTable(PgSet, 0, Reports.WinTable.eWaitWindType.WaitWind)

        With Tab
            Dim BillAmt As Decimal = 0D
            Dim BillNo As String = ""
            Dim BillDate As String = ""
            Dim BillRemarks As String = ""

            ' If BsMaster is Nothing or empty, the number, date and remarks stay blank and the
            ' header prints only the fixed labels.
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    ' These late-bound reads assign directly into typed locals, so a DBNull in
                    ' these columns would raise a cast error rather than produce a default.
                    BillAmt = BsMaster.Current("dr_amt")
                    BillNo = BsMaster.Current("voucher_id")
                    BillDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    BillRemarks = BsMaster.Current("journal_remarks")
                End If
            End If

            Dim GrossAmt As Decimal = 0D
            Dim mAddAmt As Decimal = 0D
            Dim mLessAmt As Decimal = 0D
            Dim mRoundOff As Decimal = 0D
            Dim mT1 As String = ""
            Dim mT11 As String = ""
            Dim GSTN_NO As String = ""
            Dim DL_NO As String = ""
            Dim mAdd As String = "Add"
            Dim mLess As String = "Less"
            Dim mAsPer As String = ""
            Dim mAdjust As String = "Adjustment"
            Dim mAdjAmt As Decimal = 0D
            Dim tItem As Integer = 0
            Dim tMRP As Decimal = 0D
            Dim tTRate As Decimal = 0D
            Dim tFrQt As Decimal = 0D
            Dim tEdAmt As Decimal = 0D
            Dim tGst As Decimal = 0D
            Dim tIDAmt As Decimal = 0D
            Dim tTDAmt As Decimal = 0D
            Dim tTotDisc As Decimal = 0D
            Dim tTaxAble As Decimal = 0D
            Dim AdjRefDesc As String = ""
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    GrossAmt = BsTran.Current("GrossAmt")
                    mAddAmt = BsTran.Current("AddAmt")
                    mLessAmt = BsTran.Current("LessAmt")
                    mAdjAmt = BsTran.Current("AdjAmt")
                    mRoundOff = BsTran.Current("RoundOffAmt")
                    mT1 = BsTran.Current("T1")
                    mT11 = BsTran.Current("T11")
                    ' The credit account's t4 value from accDetails is printed after "DL :" in the
                    ' party line. DL_NO keeps its empty default when the lookup returns Nothing.
                    Dim ex As Object = oSQL.Run.GetValue("SELECT t4 FROM accDetails WHERE accID = " & ToSave(BsMaster.Current("CrAccID").ToString))
                    If ex IsNot Nothing Then
                        If Len(ex) > 0 Then
                            DL_NO = ex
                        Else
                            DL_NO = ""
                        End If
                    End If
                    ' The party's GSTN comes from the item-ledger row. Its trimmed length later
                    ' decides whether it is labelled GSTN or PAN.
                    GSTN_NO = BsItemLedger.Current("CrAcGSTN").ToString

                    ' SQL Server style 103 formats BillDate as dd/mm/yyyy, giving text like "Bill
                    ' No : 12  Date : 05/01/2024". AdjRefDesc stays empty when no AdjustedReturn
                    ' row exists.
                    Dim AdjRef As Object = oSQL.Run.GetValue("SELECT 'Bill No : ' + CONVERT(varchar(15), BillNo) + '  Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " & ToSave(journalGUID))
                    If AdjRef IsNot Nothing Then
                        If Len(AdjRef) > 0 Then AdjRefDesc = AdjRef.ToString
                    End If

                    ' Each of these scalar queries aggregates the itemtran rows of this journal
                    ' only, and each query goes back to the database separately.
                    tItem = oSQL.Run.GetValue("SELECT COUNT(ItemID) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tMRP = oSQL.Run.GetValue("SELECT SUM(mrpall*totqty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tTRate = oSQL.Run.GetValue("SELECT SUM(billRate*qty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tFrQt = oSQL.Run.GetValue("SELECT SUM(EDamt*qty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tGst = oSQL.Run.GetValue("SELECT SUM(mrpall*freeqty) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tEdAmt = oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tIDAmt = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tTDAmt = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & ToSave(journalGUID))
                    tTotDisc = tIDAmt + tTDAmt
                    ' The "Taxable Value" footer prints this sum. For example, tTRate 200 with
                    ' item discount 20 and trade discount 0 gives 220.
                    tTaxAble = tTRate + tTotDisc

                    ' mAdd and mLess always begin with "Add " or "Less ", so the length tests
                    ' below keep them as built. Only mAdjust can fall back to its default,
                    ' "Adjustment", when AdjDescription is blank.
                    mAdd = "Add" & " " & BsTran.Current("AddDescription").ToString.Trim
                    mLess = "Less" & " " & BsTran.Current("LessDescription").ToString.Trim
                    mAdjust = BsTran.Current("AdjDescription").ToString.Trim
                    mAdd = IIf(mAdd.Length > 0, mAdd, "Add")
                    mLess = IIf(mLess.Length > 0, mLess, "Less")
                    mAdjust = IIf(mAdjust.Length > 0, mAdjust, "Adjustment")
                    ' This lookup goes through the BussinessOrData connection, unlike the lookups
                    ' above, and is keyed by the transaction's ID1.
                    mAsPer = oSQL.Run.GetValue("SELECT nm FROM ListMaster WHERE hID = " & ToSave(BsTran.Current("ID1").ToString), eConnString.BussinessOrData)
                End If
            End If

            Dim Font1 As New Font("Arial", 9, FontStyle.Regular)
            ' The larger font for the ":: CREDIT NOTE ::" title is derived from the 9-point Arial
            ' base.
            Dim Font1b As Font = .Font2Font(Font1, 14)

            Dim tR00 As Reports.tDocuTbl = .GetNew
            With tR00
                .Text = ":: CREDIT NOTE ::"
                .Font = Font1b
                .Color = Color.Black
                .Width = 80
                .Align = eHoriAlign.Center
            End With

            ' These are the ten item columns, 805 units wide in total. The detail loop fills them
            ' by index 0 to 9, so the Cols.Add order below fixes which value lands under which
            ' heading.
            Dim t0, t1, t2, t3, t4, t5, t6, t7, t8, t9 As Reports.tDocuTbl
            t0 = .GetNew
            t1 = .GetNew
            t2 = .GetNew
            t3 = .GetNew
            t4 = .GetNew
            t5 = .GetNew
            t6 = .GetNew
            t7 = .GetNew
            t8 = .GetNew
            t9 = .GetNew

            With t0
                .Text = "Qty."
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 45
            End With

            With t1
                .Text = "Fr."
                .Font = Font1
                .Align = eHoriAlign.Right
                .Color = Color.Black
                .Width = 45
            End With

            With t2
                .Text = "  Description"
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.Black
                .Width = 215
            End With

            With t3
                .Text = "MFG"
                .Font = Font1
                .Color = Color.Black
                .Width = 45
            End With

            With t4
                .Text = "Batch"
                .Font = Font1
                .Color = Color.Black
                .Width = 100
            End With

            With t5
                .Text = "Exp"
                .Font = Font1
                .Width = 40
            End With

            With t6
                .Text = "MRP"
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 75
            End With

            With t7
                .Text = "Nett Rate"
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90

            End With

            With t8
                .Text = "GST%"
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 50
            End With

            With t9
                .Text = "Amount"
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 100
            End With

            ' tRow0 holds the column captions for the cloned header and is then refilled and
            ' re-added for every item row in the loop.
            Dim tRow0 As Reports.tDocuTbl = .GetNew
            With tRow0
                .Cols.Add(t0)
                .Cols.Add(t1)
                .Cols.Add(t2)
                .Cols.Add(t3)
                .Cols.Add(t4)
                .Cols.Add(t5)
                .Cols.Add(t6)
                .Cols.Add(t7)
                .Cols.Add(t8)
                .Cols.Add(t9)
            End With

            ' Each of the header rows tR10 to tR13 pairs a 400-wide left cell with own-company
            ' details and a 100-wide right cell with note or party details.
            Dim tR10, tR11, tR12, tR13 As Reports.tDocuTbl
            Dim tR1, tR2, tR3, tR4, tR5, tR6, tR7, tR8 As Reports.tDocuTbl

            tR10 = .GetNew
            tR11 = .GetNew
            tR12 = .GetNew
            tR13 = .GetNew
            tR1 = .GetNew
            tR2 = .GetNew
            tR3 = .GetNew
            tR4 = .GetNew
            tR5 = .GetNew
            tR6 = .GetNew
            tR7 = .GetNew
            tR8 = .GetNew

            With tR1
                .Text = BusinessData.Options.Company.Name
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With tR2
                ' The right cell of the first header row shows the voucher number and formatted
                ' journal date taken from BsMaster.
                .Text = "CR Note No. " & BillNo & "  Date : " & BillDate
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tR10
                .Cols.Add(tR1)
                .Cols.Add(tR2)
            End With

            With tR3
                .Text = BusinessData.Options.Company.Address1
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With tR4
                ' T1 and T11 from the transaction row fill the right side of the second and third
                ' header rows.
                .Text = mT1
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tR11
                .Cols.Add(tR3)
                .Cols.Add(tR4)
            End With

            With tR5
                .Text = BusinessData.Options.Company.Address2
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With tR6
                .Text = mT11
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With tR12
                .Cols.Add(tR5)
                .Cols.Add(tR6)
            End With

            With tR7
                ' The seller's own GSTN and DL come from the business options rather than from the
                ' journal.
                .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With tR8
                ' A trimmed length of 15 is labelled GSTN, 10 is labelled PAN, and anything else
                ' prints "GSTN : N/A". The DL part is appended only when DL_NO is not blank. The
                ' label is chosen on the trimmed value, but the value printed is the untrimmed
                ' one.
                If Len(GSTN_NO.ToString.Trim) = 15 Then
                    .Text = "GSTN : " & GSTN_NO & IIf(Len(DL_NO.Trim) > 0, " ::  DL : " & DL_NO, "")
                ElseIf Len(GSTN_NO.ToString.Trim) = 10 Then
                    .Text = "PAN : " & GSTN_NO & IIf(Len(DL_NO.Trim) > 0, " ::  DL : " & DL_NO, "")
                Else
                    .Text = "GSTN : " & "N/A" + IIf(Len(DL_NO.Trim) > 0, " ::  DL : " & DL_NO, "")
                End If
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tR13
                .Cols.Add(tR7)
                .Cols.Add(tR8)
            End With

            ' The title and four header rows are written into the table body once here. The same
            ' rows are also registered with ToRepeat below, together with the column header.
            .ToTable(tR00, 0)
            .ToTable(tR10, 0)
            .ToTable(tR11, 0)
            .ToTable(tR12, 0)
            .ToTable(tR13, 0)

            ' The column-header row is a clone of tRow0 styled with cell borders and bold text.
            ' tRow0 itself keeps its plain styling for the item rows.
            Dim tRow0b As Reports.tDocuTbl = .GetClone(tRow0)
            Dim FontBold As Font = .Font2Font(Font1, FontStyle.Bold)
            With tRow0b
                .Cols(0).CellBorder = eCellBorder.LeftBottomRight
                .Cols(1).CellBorder = eCellBorder.LeftBottomRight
                .Cols(2).CellBorder = eCellBorder.LeftBottomRight
                .Cols(3).CellBorder = eCellBorder.LeftBottomRight
                .Cols(4).CellBorder = eCellBorder.LeftBottomRight
                .Cols(5).CellBorder = eCellBorder.LeftBottomRight
                .Cols(6).CellBorder = eCellBorder.LeftBottomRight
                .Cols(7).CellBorder = eCellBorder.LeftBottomRight
                .Cols(8).CellBorder = eCellBorder.LeftBottomRight
                .Cols(9).CellBorder = eCellBorder.LeftBottomRight
            End With

            With tRow0b
                .Cols(0).Font = FontBold
                .Cols(1).Font = FontBold
                .Cols(2).Font = FontBold
                .Cols(3).Font = FontBold
                .Cols(4).Font = FontBold
                .Cols(5).Font = FontBold
                .Cols(6).Font = FontBold
                .Cols(7).Font = FontBold
                .Cols(8).Font = FontBold
                .Cols(9).Font = FontBold
            End With

            .ToTable(tRow0b, 0)
            .ToRepeat(tR00)
            .ToRepeat(tR10)
            .ToRepeat(tR11)
            .ToRepeat(tR12)
            .ToRepeat(tR13)
            ' The repeated page header ends with the column-header row framed by two separator
            ' lines of width 92.
            .ToRepeat(.Line(92, eHoriAlign.Left))
            .ToRepeat(tRow0b)
            .ToRepeat(.Line(92, eHoriAlign.Left))

            Dim BsTranItem As BindingSource
            BsTranItem = New BindingSource
            Dim dt As DataTable
            ' Item rows are read from ItemLedger, not itemtran, and ordered by hID. The last
            ' argument, -100, is passed through to openQuery unchanged.
            dt = oSQL.openQuery("select * from ItemLedger WHERE journalGUID = " & ToSave(journalGUID) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            BsTranItem.DataSource = dt

            Dim num As String
            Dim freenum As String
            Dim nm As String
            Dim mfg As String
            Dim mybatch As String
            Dim expdt As String
            Dim mrp As String
            Dim rate As String
            Dim gst As String
            Dim amount As String


            ' The loop reuses the single tRow0 row. It overwrites all ten cell texts for each
            ' record and then calls ToTable once per record.
            For Each row As DataRow In BsTranItem.DataSource.Rows

                num = .FormatDec(row("qty"), 1)
                freenum = .FormatDec(row("freeqty"), 1)
                ' The two leading spaces match the "  Description" caption, and names are cut to
                ' 25 characters.
                nm = "  " & ModuleSystem.Left(row("nm").ToString, 25)

                ' The manufacturer is cut to its first 4 characters to fit the 45-wide column, so
                ' "ABCDEF" prints as "ABCD". Shorter values print whole.
                If Len(row("MfgBy").ToString) > 4 Then
                    mfg = row("MfgBy").ToString.Substring(0, 4)
                Else
                    mfg = row("MfgBy").ToString
                End If

                mybatch = row("mybatch").ToString
                ' A blank expiry prints as empty. Any other value goes through CDate and is shown
                ' as two-digit month and year, MM/yy.
                If row("expdt").ToString <> "" Then
                    expdt = CDate(row("expdt")).ToString("MM/yy")
                Else
                    expdt = ""
                End If
                mrp = .FormatDec(row("mrpall"), 2)
                ' The GST rate is shown with three decimals. The "Nett Rate" column comes from
                ' prate, and "Amount" comes from TaxableAmt.
                gst = .FormatDec(row("taxpercent"), 3)
                rate = .FormatDec(row("prate"), 2)
                amount = .FormatDec(row("TaxableAmt"), 2)

                With tRow0
                    .Cols(0).Text = num
                    .Cols(1).Text = freenum
                    .Cols(2).Text = nm
                    .Cols(3).Text = mfg
                    .Cols(4).Text = mybatch
                    .Cols(4).SkipAsNumber = True
                    .Cols(5).Text = expdt
                    .Cols(6).Text = mrp
                    .Cols(7).Text = rate
                    .Cols(8).Text = gst
                    .Cols(9).Text = amount
                End With
                .ToTable(tRow0, 0)
            Next


            ' The summary section starts with the same width-92 rule used around the header.
            .ToSummary(.Line(92, eHoriAlign.Left))

            ' The footer cells are 360, 140, 200 and 80 wide. t10 to t13 are added to each of the
            ' three totals rows, so their text is set again right before each ToSummary call.
            Dim t10, t11, t12, t13, t14 As Reports.tDocuTbl
            t10 = .GetNew
            t11 = .GetNew
            t12 = .GetNew
            t13 = .GetNew
            t14 = .GetNew

            With t10
                .Text = ""
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 360
            End With

            With t11
                .Text = ""
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 140
            End With

            With t12
                .Text = ""
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 200
            End With

            With t13
                .Text = ""
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim tFooRow0 As Reports.tDocuTbl = .GetNew
            With tFooRow0
                .Cols.Add(t10)
                .Cols.Add(t11)
                .Cols.Add(t12)
                .Cols.Add(t13)
            End With

            t10.Text = " "
            t11.Text = " "
            t12.Text = "Taxable Value: "
            t13.Text = .FormatDec(tTaxAble, 2)
            t13.Bold = True
            .ToSummary(tFooRow0)

            Dim tFooRow1 As Reports.tDocuTbl = .GetNew
            With tFooRow1
                .Cols.Add(t10)
                .Cols.Add(t11)
                .Cols.Add(t12)
                .Cols.Add(t13)
            End With

            t10.Text = " "
            t11.Text = " "
            t12.Text = "GST Amount: "
            ' The "GST Amount" row shows tEdAmt, which is the itemtran SUM(TaxAmt) value.
            t13.Text = .FormatDec(tEdAmt, 2)
            t13.Bold = True
            .ToSummary(tFooRow1)

            Dim tFooRow As Reports.tDocuTbl = .GetNew
            With tFooRow
                .Cols.Add(t10)
                .Cols.Add(t11)
                .Cols.Add(t12)
                .Cols.Add(t13)
            End With

            ' The amount in words uses Val of GrossAmt. For example, GrossAmt 1250.00 is spelled
            ' through NumSpell(1250).
            t10.Text = .NumSpell(Val(GrossAmt))
            t10.Align = eHoriAlign.Left
            ' The wide left cell switches to left alignment for the words, and the second cell
            ' shows the round-off amount centred. These alignments stay on the shared cells after
            ' this row.
            t11.Text = " Round Off:  " & .FormatDec(mRoundOff, 2)
            t11.Align = eHoriAlign.Center
            t12.Text = "NETT (Round)"
            ' The NETT figure is the transaction's GrossAmt as stored. It is not recomputed from
            ' the item rows.
            t13.Text = .FormatDec(GrossAmt, 2)
            t13.Bold = True
            .ToSummary(tFooRow)

            Dim tFootRem As Reports.tDocuTbl = .GetNew

            Dim t16, t17 As Reports.tDocuTbl

            t16 = .GetNew
            t17 = .GetNew

            With tFootRem
                .Cols.Add(t16)
                .Cols.Add(t17)
            End With

            With t16
                .Text = "Remarks : " & BillRemarks
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With t17
                ' Five trailing spaces pad the company name away from the right edge of its
                ' 300-wide cell.
                .Text = " E. & O. E.   For " & BusinessData.Options.Company.Name & Space(5)
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 300
            End With

            .ToSummary(tFootRem)

            Dim t18 As Reports.tDocuTbl = .GetNew

            ' The adjusted-reference line spans 700 units. It prints only the label when no
            ' AdjustedReturn row was found.
            t18.Text = "Adjusted Referance : " & AdjRefDesc
            t18.Font = Font1
            t18.Color = Color.Black
            t18.Align = eHoriAlign.Left
            t18.Width = 700

            Dim tFoot As Reports.tDocuTbl = .GetNew

            With tFoot
                .Cols.Add(t18)
            End With

            .ToSummary(tFoot)

            ' TableStop is called only after every header, repeat, body and summary row has been
            ' added.
            .TableStop()
            Return Rt
        End With

    End Function

End Class
End Namespace
