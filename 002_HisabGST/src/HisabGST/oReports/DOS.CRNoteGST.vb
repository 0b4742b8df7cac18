' Lays out a credit note for one journal entry as a fixed-pitch text table using DosTable. The
' page setup comes first, then the title rows, then a column header, then one line per item ledger
' row, and last a summary band with totals, the amount in words and a signature line. The figures
' come from the current rows of BsMaster and BsTran and from SQL queries keyed by journalGUID or
' by the credited account's accGUID. Most rows are cloned from one template row. Some row objects
' have their column texts rewritten and are then passed again to ToTable or ToSummaryBand for each
' further line.
Imports HisabSys
Imports DevExpress.XtraEditors
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class DOS
    Sub CRNoteGST(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource)
        Dim oStatus As eRepoStatus = eRepoStatus.NA
        Dim PgSettings As New tPgSettings
        With PgSettings
            .SetPaper(tPgSettings.Papers.HisabBill)
            .SetMargins(0, 100, 50, 20)
            With .AutoPgNo
                .SwithOn = False
                .Prefix = "Page - "
                .Align = eAutoPgnoAlign.bottomRight
            End With
        End With
        ' The table is keyed by journalGUID and uses the page settings above at 10 characters per
        ' inch.
        Dim oDos = New DosTable(journalGUID, PgSettings, eDotPitch.CPI10, 0, 0)
        With oDos
            .ShowMarginBoundsInPreview = True
            ' tpl is the base row. The title and header rows below are clones of it, so a setting
            ' made on tpl reaches all of them.
            Dim tpl = .GetNew()
            With tpl
                .Text = "Row Template"
            End With
            Dim trCRNote As tDosTbl = .GetClone(tpl, "  CREDIT NOTE")
            With trCRNote
                .Align = eHoriAlign.Center
                .EscCode = eEscPrint.Enlarged
                .SkipFullCompress = True
            End With
            Dim Amount As Decimal = 0.0
            Dim VNo As String = ""
            Dim chDate As String = ""
            ' If BsMaster is Nothing or empty, Amount stays 0 and VNo and chDate stay empty. The
            ' title then shows a blank date and memo number, and zero is spelled out in words.
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    Amount = CDec(BsMaster.Current("dr_amt"))
                    VNo = BsMaster.Current("voucher_id")
                    chDate = oDos.Tools.DateAny(BsMaster.Current("journal_dt"))
                End If
            End If
            Dim dL As String = ""
            Dim CSTNo As String = ""
            Dim TotQty As Decimal = 0.0D
            Dim AddAmt As Decimal = 0.0D
            Dim LessAmt As Decimal = 0.0D
            Dim RoundOffAmt As Decimal = 0.0D
            Dim ItCr As String = ""
            Dim ide As String = ""
            Dim itemcount As Integer = 0
            Dim MRP As Decimal = 0.0D
            Dim basicBill As Decimal = 0.0D
            Dim eDTax As Decimal = 0.0D
            Dim FreeTotQty As Decimal = 0.0D
            Dim SchDisc As Decimal = 0.0D
            Dim TradeDisc As Decimal = 0.0D
            Dim TotalDisc As Decimal = 0.0D
            Dim roTamt As Decimal = 0.0D
            Dim oDL As Object = Nothing
            ' Three lookups on the credited account (CrAccGUID) give its name, its identifier and
            ' the t4 detail. The t4 detail is printed after "DL - " on the party's side of the
            ' title.
            If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                ItCr = DataMaster.oSQL.Run.GetValue("SELECT nm FROM acclist WHERE accGUID = " & BsMaster.Current("CrAccGUID").ToString.ToSave())
                ide = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE accGUID = " & BsMaster.Current("CrAccGUID").ToString.ToSave())
                oDL = DataMaster.oSQL.Run.GetValue("SELECT t4 FROM accDetails WHERE accGUID = " & BsMaster.Current("CrAccGUID").ToString.ToSave())
            End If
            ' A null or empty t4 leaves dL as "", so that line prints just "DL - ".
            If oDL IsNot Nothing Then
                If Len(oDL.ToString()) > 0 Then
                    dL = CStr(oDL)
                Else
                    dL = ""
                End If
            End If
            Dim tDL = DataMaster.oSQL.Run.GetValue("SELECT dl_no FROM company", eConnString.BussinessOrData)
            If tDL IsNot Nothing Then

                If Len(tDL.ToString()) > 0 Then
                    CSTNo = CStr(tDL)
                Else
                    CSTNo = ""
                End If
            End If

            CSTNo = DataMaster.oSQL.Run.GetValue("SELECT dl_no FROM company", eConnString.BussinessOrData)
            ' Each of these totals is aggregated over the itemtran rows of this journal. For
            ' example, MRP sums mrpall*totqty and FreeTotQty sums mrpall*freeqty, so free goods
            ' are valued at MRP.
            itemcount = CInt(DataMaster.oSQL.Run.GetValue("SELECT COUNT(ItemGUID) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            MRP = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*totqty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            basicBill = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(billRate*qty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            eDTax = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(EDamt*qty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            FreeTotQty = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*freeqty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            roTamt = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            ' Both discounts are taken on the rate net of ED. For example, idiscPercent 5,
            ' billRate 110, EDamt 10 and qty 2 give 5*(110-10)*2*0.01 = 10.
            SchDisc = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            TradeDisc = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave()))
            TotalDisc = SchDisc + TradeDisc
            Dim AddH1 As String = "Add"
            Dim LessH1 As String = "Less"
            ' These values are read only when BsTran has a current row. GrossAmt goes into TotQty,
            ' which is printed later as the NET figure.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    TotQty = CDec(BsTran.Current("GrossAmt"))
                    AddAmt = CDec(BsTran.Current("AddAmt"))
                    ' LessAmt folds the adjustment into the less amount. For example, LessAmt 5
                    ' plus AdjAmt 2 gives 7.
                    LessAmt = CDec(BsTran.Current("LessAmt") + BsTran.Current("AdjAmt"))
                    RoundOffAmt = CDec(BsTran.Current("RoundOffAmt"))
                    AddH1 = "Add " + BsTran.Current("AddDescription").ToString().Trim()
                    ' The less heading joins both descriptions. For example, "Cash" and an empty
                    ' adjustment give "Less Cash ".
                    LessH1 = "Less " + BsTran.Current("LessDescription").ToString().Trim() + " " + BsTran.Current("AdjDescription").ToString().Trim()
                    AddH1 = IIf(AddH1.Length > 0, AddH1, "Add")
                    LessH1 = IIf(LessH1.Length > 0, LessH1, "Less")
                End If
            End If
            Dim trTitle2 As tDosTbl = .GetClone(tpl, "TITLE2")
            Dim trTitle3 As tDosTbl = .GetClone(tpl)
            Dim trTitle3C As tDosTbl = .GetClone(tpl)
            Dim trTitle3D As tDosTbl = .GetClone(tpl)
            ' The second title row has three columns, 58 + 28 + 10 = 96 characters. They hold the
            ' company name, a right-aligned "Date: ... Memo No :" label, and the voucher number in
            ' enlarged print.
            With trTitle2
                .Cols.Add(trTitle3)
                .Cols.Add(trTitle3C)
                .Cols.Add(trTitle3D)
                .Cols(0).SetColumnAttribs(58, , )
                .Cols(1).SetColumnAttribs(28, , )
                .Cols(2).SetColumnAttribs(10, , )

                .Cols(0).EscCode = eEscPrint.Underline
                .Cols(1).EscCode = eEscPrint.Underline
                .Cols(2).EscCode = eEscPrint.Enlarged
                .Cols(1).Align = eHoriAlign.Right
                .Cols(2).Align = eHoriAlign.Right

                .Cols(0).Text = BusinessData.Options.Company.Name
                .Cols(1).Text = "Date: " & chDate & Space(2) & "Memo No :"
                .Cols(2).Text = VNo
            End With
            Dim trTitle4 As tDosTbl = .GetClone(tpl, "TITLE3")
            Dim trTitle4C As tDosTbl = .GetClone(tpl)
            Dim trTitle4D As tDosTbl = .GetClone(tpl)
            ' This row has two 40-character columns: the company on the left and the credited
            ' party on the right.
            With trTitle4
                .Cols.Add(trTitle4C)
                .Cols.Add(trTitle4D)
                .Cols(0).SetColumnAttribs(40, , )
                .Cols(1).SetColumnAttribs(40, , )

                .Cols(0).EscCode = eEscPrint.Normal
                .Cols(1).EscCode = eEscPrint.Normal
                .Cols(0).Text = BusinessData.Options.Company.Address1
                .Cols(1).Text = ItCr
            End With
            ' trTitle5 and trTitle6 are cloned from trTitle4, so they keep its two-column layout
            ' and only their texts change.
            Dim trTitle5 As tDosTbl = .GetClone(trTitle4, "TITLE4")
            With trTitle5
                .Cols(0).Text = BusinessData.Options.Company.Address2
                .Cols(1).Text = ide
            End With
            Dim trTitle6 As tDosTbl = .GetClone(trTitle4, "TITLE5")
            With trTitle6
                .Cols(0).Text = "DL - " & CSTNo
                .Cols(1).Text = "DL - " & dL
            End With
            ' These calls set the print order at the top of the first page: the heading, the
            ' company/date row, the two address rows and the DL row.
            .ToTable(trCRNote)
            .ToTable(trTitle2)
            .ToTable(trTitle4)
            .ToTable(trTitle5)
            .ToTable(trTitle6)
            Dim c0 As String = "Qty"
            Dim c1 As String = "Fr."
            Dim c2 As String = "Description & Pack"
            Dim c3 As String = "MFG"
            Dim c4 As String = "Batch"
            Dim c5 As String = "Exp"
            Dim c6 As String = "MRP"
            Dim c7 As String = "Rate"
            Dim c8 As String = "Tax"
            Dim c9 As String = "ED"
            Dim c10 As String = "DISC"
            Dim c11 As String = "Amount"
            ' GetLine(0) gives a rule row. It is placed above and below the column header.
            Dim trTopLine As tDosTbl = .GetLine(0)
            Dim trHeader As tDosTbl = .GetClone(tpl)
            With trHeader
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
                ' The twelve header widths add up to 94 characters.
                .Cols(0).SetColumnAttribs(6, True, )
                .Cols(1).SetColumnAttribs(5, True, )
                .Cols(2).SetColumnAttribs(25, , )
                .Cols(3).SetColumnAttribs(4, , )
                .Cols(4).SetColumnAttribs(7, , )
                .Cols(5).SetColumnAttribs(5, , )

                .Cols(6).SetColumnAttribs(8, True, )
                .Cols(7).SetColumnAttribs(8, True, )
                .Cols(8).SetColumnAttribs(6, True, )
                .Cols(9).SetColumnAttribs(6, True, )
                .Cols(10).SetColumnAttribs(6, True, )
                .Cols(11).SetColumnAttribs(8, True, )
                .Cols(0).Text = c0
                .Cols(1).Text = c1
                .Cols(2).Text = c2
                .Cols(3).Text = c3
                .Cols(4).Text = c4
                .Cols(5).Text = c5
                .Cols(6).Text = c6
                .Cols(7).Text = c7
                .Cols(8).Text = c8
                .Cols(9).Text = c9
                .Cols(10).Text = c10
                .Cols(11).Text = c11
            End With
            .ToTable(trTopLine)
            .ToTable(trHeader)
            .ToTable(trTopLine)
            ' These rows are registered to repeat on the following pages. trTitle6, the DL row, is
            ' not among them, so it appears only at the start.
            .ToRepeat(trCRNote)
            .ToRepeat(trTitle2)
            .ToRepeat(trTitle4)
            .ToRepeat(trTitle5)
            .ToRepeat(trTopLine)
            .ToRepeat(trHeader)
            .ToRepeat(trTopLine)
            Dim oDB As New BindingSource
            ' Each row of ItemLedger for this journal becomes one printed item line.
            oDB.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedger WHERE journalGUID = " & journalGUID.ToSave, eConnString.BussinessOrData, -100)
            Dim ro As Integer = 0
            ' trHeader is reused as the item row. Its twelve column texts are overwritten for each
            ' ledger row and then added, so item lines share the header's widths.
            For Each dr As DataRow In oDB.DataSource.Rows
                c0 = .Tools.FormatDec(CDec(dr("qty")), 1)
                ' A free quantity of zero or less leaves the Fr. column blank.
                If dr("freeqty") > 0 Then
                    c1 = .Tools.FormatDec(CDec(dr("freeqty")), 1)
                Else
                    c1 = ""
                End If

                c2 = dr("nm").ToString()
                ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                ' "ABC" and a gap stays before the next column.
                If Len(dr("MFG").ToString()) > 3 Then
                    c3 = dr("MFG").ToString().Substring(0, 3)
                Else
                    c3 = dr("MFG").ToString()
                End If
                ' Only the last six characters of the batch are kept. For example, "AB12345678"
                ' prints as "345678".
                c4 = Microsoft.VisualBasic.Right(dr("mybatch").ToString(), 6)

                ' An empty expiry stays blank. Otherwise only the month and two-digit year are
                ' shown.
                If dr("expdt").ToString() <> "" Then
                    c5 = CDate(dr("expdt")).ToString("MM/yy")
                Else
                    c5 = ""
                End If
                c6 = .Tools.FormatDec(CDec(dr("mrpall")), 2)
                c7 = .Tools.FormatDec(CDec(dr("billrate")), 2)
                c8 = .Tools.FormatDec(CDec(dr("taxpercent")), 2)
                c9 = .Tools.FormatDec(CDec(dr("edamt")), 2)
                ' The trade and item discount percents are added and shown as a negative. For
                ' example, 2 and 3 print as -5.00.
                c10 = .Tools.FormatDec(CDec((dr("tradediscpercent") + dr("idiscPercent")) * -1), 2)
                ' The line amount is qty times billrate before discount. For example, 3 * 12.50 =
                ' 37.50.
                c11 = .Tools.FormatDec(CDec((dr("qty") * dr("billrate"))), 2)
                With trHeader
                    .Cols(0).Text = c0
                    .Cols(1).Text = c1
                    .Cols(2).Text = c2
                    .Cols(3).Text = c3
                    .Cols(4).Text = c4
                    .Cols(5).Text = c5
                    .Cols(6).Text = c6
                    .Cols(7).Text = c7
                    .Cols(8).Text = c8
                    .Cols(9).Text = c9
                    .Cols(10).Text = c10
                    .Cols(11).Text = c11
                End With
                .ToTable(trHeader)

            Next
            ' The summary band opens with a rule line under the last item.
            .ToSummaryBand(.GetLine(0))
            ' The first summary row holds labels for four totals and, in its last two columns,
            ' "Amount" with the basic bill total. The six widths add up to 95 characters.
            Dim trSM1 As tDosTbl = .GetNew()
            With trSM1
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())
                .Cols(0).SetColumnAttribs(10, True, )
                .Cols(1).SetColumnAttribs(10, True, )
                .Cols(2).SetColumnAttribs(10, True, )
                .Cols(3).SetColumnAttribs(10, True, )
                .Cols(4).SetColumnAttribs(45, True, )
                .Cols(5).SetColumnAttribs(10, True, )
                .Cols(0).Text = "TotalItem"
                .Cols(1).Text = "Tax MRP"
                .Cols(2).Text = "ED"
                .Cols(3).Text = "FREE"
                .Cols(4).Text = "Amount"
                .Cols(5).Text = .FormatDec(basicBill, 2)

            End With
            .ToSummaryBand(trSM1)
            ' The same row object is refilled with the values under those labels: item count, MRP
            ' total, ED total and free value. Its last two columns show the summed TaxAmt as
            ' R.O.T.(+).
            With trSM1
                .Cols(0).Text = .FormatDec(itemcount, 0)
                .Cols(1).Text = .FormatDec(MRP, 2)
                .Cols(2).Text = .FormatDec(eDTax, 2)
                .Cols(3).Text = .FormatDec(FreeTotQty, 2)
                .Cols(4).Text = "R.O.T.(+)"
                .Cols(5).Text = .FormatDec(roTamt, 2)
            End With
            .ToSummaryBand(trSM1)
            ' The first four columns are blanked, so only the Discount(-) label and the combined
            ' scheme and trade discount print.
            With trSM1
                .Cols(0).Text = ""
                .Cols(1).Text = ""
                .Cols(2).Text = ""
                .Cols(3).Text = ""
                .Cols(4).Text = "Discount(-)"
                .Cols(5).Text = .FormatDec(TotalDisc, 2)
            End With
            .ToSummaryBand(trSM1)
            ' The round off figure comes from BsTran and is 0 when BsTran has no current row.
            With trSM1
                .Cols(0).Text = ""
                .Cols(1).Text = ""
                .Cols(2).Text = ""
                .Cols(3).Text = ""
                .Cols(4).Text = "Round Off"
                .Cols(5).Text = .FormatDec(RoundOffAmt, 2)
            End With
            .ToSummaryBand(trSM1)
            .ToSummaryBand(.GetLine(0))
            ' The words come from BsMaster's dr_amt, while the NET figure beside them is BsTran's
            ' GrossAmt. The widths are 58 + 27 + 10 = 95 characters.
            Dim trSM5 As tDosTbl = .GetNew()
            With trSM5
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())
                .Cols(0).SetColumnAttribs(58, , )
                .Cols(1).SetColumnAttribs(27, True, )
                .Cols(2).SetColumnAttribs(10, True, )
                .Cols(0).Text = .NumSpell(Val(Amount))
                .Cols(1).Text = "NET"
                .Cols(2).Text = .FormatDec(TotQty, 2)
            End With
            .ToSummaryBand(trSM5)
            ' All three columns are cleared, and the row is then added again as a blank spacing
            ' line before the signature.
            With trSM5
                .Cols(0).Text = ""
                .Cols(1).Text = ""
                .Cols(2).Text = ""
            End With
            .ToSummaryBand(trSM5)
            Dim trSM7 As tDosTbl = .GetNew()
            ' This closing row holds "For" with the company name and "E & O.E.".
            With trSM7
                .Cols.Add(.GetNew())
                .Cols.Add(.GetNew())

                .Cols(0).SetColumnAttribs(60, True, )
                .Cols(1).SetColumnAttribs(20, True, )

                .Cols(0).Text = "For " & BusinessData.Options.Company.Name
                .Cols(1).Text = "E & O.E."
            End With
            .ToSummaryBand(trSM7)
            ' TableStop comes after the last summary row has been added.
            .TableStop()
        End With
    End Sub

End Class
End Namespace
