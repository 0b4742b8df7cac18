' Builds a printed debit note for one journal as a DosTable text report. DrNote1 takes header
' values from the current row of BsMaster and totals and descriptions from the current row of
' BsTran. It gets party details, an adjustment reference and item aggregates through SQL keyed on
' the journal or the credit account. It then lays out a title, four two-column rows pairing
' company and party details, and a nine-column heading, and registers these to repeat. After that
' it writes one row per ItemLedger line and the footer rows, in the order of the ToTable calls,
' with TableStop closing the table last.
Imports HisabSys

Namespace HisabGST.oReports
    Partial Public Class DOS

#Region "Debit Note"

        ''' <summary>
        ''' Both binding sources are read only through Current, so the caller must position them on
        ''' this journal's row before calling. A Nothing or empty source leaves the related fields
        ''' at their declared defaults, so those cells print as empty text or zero.
        ''' </summary>
        Sub DrNote1(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
            Dim pStatus As eRepoStatus = eRepoStatus.NA
            ' Page setup uses the HisabBill paper and fixed margins. Automatic page numbering is
            ' configured but SwithOn is False, so its prefix and alignment only matter if it is
            ' switched on.
            Dim Pg As New HisabSys.Reports.tPgSettings
            With Pg
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomCenter
                End With
            End With
            '---------------------------------Master Data-------------------------------------
            Dim oTbl As New HisabSys.Reports.DosTable(journalGUID.ToString, Pg)
            ' Everything below runs inside With oTbl, so leading-dot calls such as .GetNew,
            ' .ToTable, .ToRepeat and .Tools all act on this one table. The table is created from
            ' the journal GUID and the page settings above.
            With oTbl
                '---------------------------------------------------------------------------------
                Dim dr_amt As Decimal = 0.0@
                Dim voucher_id As String = ""
                Dim invoice_dt As String = ""
                Dim invoice_remarks As String = ""

                ' The master fields keep their defaults unless BsMaster exists and has rows.
                ' journal_dt goes through Tools.DateAny before it is stored as printable text.
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        dr_amt = BsMaster.Current("dr_amt")
                        voucher_id = BsMaster.Current("voucher_id")
                        invoice_dt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        invoice_remarks = BsMaster.Current("journal_remarks")
                    End If
                End If

                Dim GrossAmt As Decimal = 0.0@
                Dim AddAmt As Decimal = 0.0@
                Dim LessAmt As Decimal = 0.0@
                Dim RoundOffAmt As Decimal = 0.0@
                Dim PartyName As String = ""
                Dim PartyCity As String = ""
                Dim PartyTin As String = ""
                Dim AddDesc As String = "Add"
                Dim LessDesc As String = "Less"
                Dim ItemType As String = ""
                Dim AdjDesc As String = "Adjustment"
                Dim AdjAmt As Decimal = 0.0@
                Dim iCount As Integer = 0
                Dim totMRP As Decimal = 0.0@
                Dim totCd As Decimal = 0.0@
                Dim totFreeMRP As Decimal = 0.0@
                Dim totTrad As Decimal = 0.0@
                Dim totDisc As Decimal = 0.0@
                Dim totscm As Decimal = 0.0@
                Dim TotTaxAmt As Decimal = 0.0@
                Dim totFrRate As Decimal = 0.0@
                Dim AdjPartyGUID As String = ""
                ' Totals, descriptions and party lookups are filled only when BsTran has a row.
                ' The party queries read CrAccGUID from BsMaster.Current, so this branch also
                ' expects BsMaster to be positioned on a row.
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        GrossAmt = BsTran.Current("GrossAmt")
                        AddAmt = BsTran.Current("AddAmt")
                        LessAmt = BsTran.Current("LessAmt")
                        AdjAmt = BsTran.Current("AdjAmt")
                        RoundOffAmt = BsTran.Current("RoundOffAmt")
                        ' The party name, the identifier printed on the city line and
                        ' accDetails.t4 printed on the TIN line all come from the master row's
                        ' credit account. Each key is passed through oLIB.Strings.ToSave before
                        ' being joined into the query text.
                        PartyName = CStr(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT nm FROM accList WHERE accGUID = " & oLIB.Strings.ToSave(BsMaster.Current("CrAccGUID").ToString)))
                        PartyCity = CStr(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT identifier FROM accList WHERE accGUID = " & oLIB.Strings.ToSave(BsMaster.Current("CrAccGUID").ToString)))
                        Dim tempTIN As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT t4 FROM accDetails WHERE accGUID = " & oLIB.Strings.ToSave(BsMaster.Current("CrAccGUID").ToString))
                        ' PartyTin stays empty when no t4 value comes back or the value has zero
                        ' length. Otherwise the value is printed as text.
                        If tempTIN IsNot Nothing Then
                            If Len(tempTIN) > 0 Then
                                PartyTin = CStr(tempTIN)
                            Else
                                PartyTin = ""
                            End If
                        End If
                        ' SQL Server style 103 formats BillDate as dd/mm/yyyy. BillNo is converted
                        ' to varchar(max), so it prints in full.
                        ' AdjPartyGUID receives this reference text.
                        Dim RefAdj As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT 'Bill No : ' + CONVERT(varchar(max), BillNo) + '  Bill Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        ' AdjPartyGUID keeps its empty default when the journal has no
                        ' AdjustedReturn row or the built text is empty. With SQL Server's +
                        ' concatenation, a null BillNo or BillDate makes the whole reference null.
                        If RefAdj IsNot Nothing Then
                            If Len(RefAdj) > 0 Then
                                AdjPartyGUID = RefAdj.ToString
                            End If
                        End If
                        ' COUNT returns 0 when the journal has no itemtran rows. Each SUM below
                        ' is wrapped in ISNULL so it gives 0 in that case.
                        iCount = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT COUNT(ItemGUID) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        totMRP = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT ISNULL(SUM(mrpall*totqty), 0) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        totFrRate = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT ISNULL(SUM(billRate*qty), 0) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        totCd = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT ISNULL(SUM(EDamt*qty), 0) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        totFreeMRP = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT ISNULL(SUM(mrpall*freeqty), 0) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        TotTaxAmt = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT ISNULL(SUM(TaxAmt), 0) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        ' Each discount is worked out per line on the rate net of EDamt. For
                        ' example, idiscPercent 10, billRate 110, EDamt 10 and qty 2 give 10 × 100
                        ' × 2 × 0.01 = 20.
                        totTrad = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT ISNULL(SUM(idiscPercent*(billRate-EDamt)*qty*0.01), 0) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        totDisc = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT ISNULL(SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01), 0) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        ' The combined scheme figure is the sum of both discount totals. With
                        ' TradeDiscPercent 5 on the same example line, totDisc is 10, so totscm is
                        ' 20 + 10 = 30.
                        totscm = totTrad + totDisc
                        AddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        LessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        AdjDesc = BsTran.Current("AdjDescription").ToString.Trim
                        ' AddDesc and LessDesc already start with their "Add " or "Less " prefix,
                        ' so their length is never zero. Only AdjDesc can actually fall back,
                        ' which happens when its trimmed description is blank.
                        AddDesc = IIf(AddDesc.Length > 0, AddDesc, "Add")
                        LessDesc = IIf(LessDesc.Length > 0, LessDesc, "Less")
                        AdjDesc = IIf(AdjDesc.Length > 0, AdjDesc, "Adjustment")
                        ' The item type name is looked up on the BussinessOrData connection by the
                        ' transaction's ID1 key. The queries above call GetValue without a
                        ' connection argument.
                        ItemType = CStr(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT nm FROM ListMaster WHERE hGUID = " & oLIB.Strings.ToSave(BsTran.Current("ID1").ToString), eConnString.BussinessOrData))
                    End If
                End If

                Dim oPriFont As New System.Drawing.Font("Arial", 9, FontStyle.Regular)
                Dim tPRi As HisabSys.Reports.tDosTbl

                Dim tHd1 As HisabSys.Reports.tDosTbl
                Dim tHd2 As HisabSys.Reports.tDosTbl
                Dim tHd3 As HisabSys.Reports.tDosTbl
                Dim tHd4 As HisabSys.Reports.tDosTbl
                Dim tHd5 As HisabSys.Reports.tDosTbl
                Dim tHd6 As HisabSys.Reports.tDosTbl
                Dim tHd7 As HisabSys.Reports.tDosTbl
                Dim tHd8 As HisabSys.Reports.tDosTbl
                Dim tHd9 As HisabSys.Reports.tDosTbl
                Dim tHd10 As HisabSys.Reports.tDosTbl
                Dim tHd11 As HisabSys.Reports.tDosTbl
                Dim tHd12 As HisabSys.Reports.tDosTbl
                Dim tHdRow As HisabSys.Reports.tDosTbl

                Dim tR1 As HisabSys.Reports.tDosTbl
                Dim tR2 As HisabSys.Reports.tDosTbl
                Dim tR3 As HisabSys.Reports.tDosTbl
                Dim tR4 As HisabSys.Reports.tDosTbl

                Dim tRL11 As HisabSys.Reports.tDosTbl
                Dim tRL12 As HisabSys.Reports.tDosTbl
                Dim tRL21 As HisabSys.Reports.tDosTbl
                Dim tRL22 As HisabSys.Reports.tDosTbl
                Dim tRL31 As HisabSys.Reports.tDosTbl
                Dim tRL32 As HisabSys.Reports.tDosTbl
                Dim tRL41 As HisabSys.Reports.tDosTbl
                Dim tRL42 As HisabSys.Reports.tDosTbl
                Dim tHdClone As HisabSys.Reports.tDosTbl

                ' The centred title is the first row placed in the table and is also registered to
                ' repeat.
                tPRi = .GetNew()
                With tPRi
                    .Text = ":: DEBIT NOTE ::"
                    .Align = eHoriAlign.Center
                End With
                '--------------- Column Heads----------------------
                tHd1 = .GetNew
                tHd2 = .GetNew
                tHd3 = .GetNew
                tHd4 = .GetNew
                tHd5 = .GetNew
                tHd6 = .GetNew
                tHd7 = .GetNew
                tHd8 = .GetNew
                tHd9 = .GetNew
                tHd10 = .GetNew
                tHd11 = .GetNew
                tHd12 = .GetNew
                With tHd1
                    .Text = "Qty."
                End With
                With tHd2
                    .Text = "Fr."
                End With
                With tHd3
                    .Text = "  Description"
                End With
                With tHd4
                    .Text = "MFG"
                End With
                With tHd5
                    .Text = "Batch"
                End With
                With tHd6
                    .Text = "Exp"
                End With
                With tHd7
                    .Text = "MRP"
                    .Align = eHoriAlign.Right
                End With
                With tHd8
                    .Text = "P. Rate"
                    .Align = eHoriAlign.Right
                End With
                With tHd9
                    .Text = "Nett Amount"
                    .Align = eHoriAlign.Right
                End With
                ' The heading row holds nine columns. The item loop writes Cols(0) to Cols(8) in
                ' this same order, so adding, removing or reordering a heading here shifts every
                ' item cell.
                tHdRow = .GetNew
                With tHdRow
                    .Cols.Add(tHd1)
                    .Cols.Add(tHd2)
                    .Cols.Add(tHd3)
                    .Cols.Add(tHd4)
                    .Cols.Add(tHd5)
                    .Cols.Add(tHd6)
                    .Cols.Add(tHd7)
                    .Cols.Add(tHd8)
                    .Cols.Add(tHd9)
                End With
                '--------------- Column Heads----------------------
                tR1 = .GetNew
                tR2 = .GetNew
                tR3 = .GetNew
                tR4 = .GetNew
                tRL12 = .GetNew
                tRL11 = .GetNew
                tRL22 = .GetNew
                tRL21 = .GetNew
                tRL32 = .GetNew
                tRL31 = .GetNew
                tRL42 = .GetNew
                tRL41 = .GetNew
                '--------------- Row - 1----------------------
                With tRL12
                    .Text = BusinessData.Options.Company.Name
                    .Align = eHoriAlign.Left
                End With
                With tRL11
                    ' The second column of row 1 combines the voucher number with the
                    ' DateAny-formatted journal date. For example, voucher 15 prints as "DR Note
                    ' No. 15  Date : " followed by that date.
                    .Text = "DR Note No. " & voucher_id & "  Date : " & invoice_dt
                    .Align = eHoriAlign.Left
                End With
                With tR1
                    .Cols.Add(tRL12)
                    .Cols.Add(tRL11)
                End With
                '--------------- Row - 1----------------------
                '--------------- Row - 2----------------------
                With tRL22
                    .Text = BusinessData.Options.Company.Address1
                    .Align = eHoriAlign.Left
                End With
                With tRL21
                    .Text = PartyName
                    .Align = eHoriAlign.Left
                End With
                With tR2
                    .Cols.Add(tRL22)
                    .Cols.Add(tRL21)
                End With
                '--------------- Row - 2----------------------
                '--------------- Row - 3----------------------
                With tRL32
                    .Text = BusinessData.Options.Company.Address2
                    .Align = eHoriAlign.Left
                End With
                With tRL31
                    .Text = PartyCity
                    .Align = eHoriAlign.Left
                End With
                With tR3
                    .Cols.Add(tRL32)
                    .Cols.Add(tRL31)
                End With
                '--------------- Row - 3----------------------
                '--------------- Row - 4----------------------
                With tRL42
                    .Text = BusinessData.Options.Company.DL_No
                    .Align = eHoriAlign.Left
                End With
                With tRL41
                    ' Row 4 pairs the company's DL_No with the party TIN. The TIN cell is blank
                    ' when accDetails has no t4 value.
                    .Text = PartyTin
                    .Align = eHoriAlign.Left
                End With
                With tR4
                    .Cols.Add(tRL42)
                    .Cols.Add(tRL41)
                End With
                '--------------- Row - 4----------------------

                .ToTable(tPRi)
                .ToTable(tR1)
                .ToTable(tR2)
                .ToTable(tR3)
                .ToTable(tR4)
                ' A clone of the heading row is written and registered to repeat, because the item
                ' loop overwrites tHdRow's cell texts for every item. The clone keeps the heading
                ' captions.
                tHdClone = .GetClone(tHdRow)
                With tHdClone

                End With
                .ToTable(tHdClone)

                ' ToRepeat receives the same title, detail and heading rows that were just
                ' written, in the same order.
                .ToRepeat(tPRi)
                .ToRepeat(tR1)
                .ToRepeat(tR2)
                .ToRepeat(tR3)
                .ToRepeat(tR4)
                .ToRepeat(tHdClone)

                Dim bsTrans As New BindingSource
                ' The item lines are queried from ItemLedger for this journal and ordered by hid,
                ' so they print in stored order. DataSource is typed as Object, so .Rows is
                ' resolved late at run time.
                bsTrans.DataSource = HisabSys.DataMaster.oSQL.openQuery("select * from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID) & " order by hid", eConnString.BussinessOrData, -100)
                Dim tempstr1 As String
                Dim tempstr2 As String
                Dim tempstr4 As String
                Dim tempstr5 As String
                Dim tempstr7 As String
                For Each row As DataRow In bsTrans.DataSource.Rows

                    tempstr1 = row("qty").ToString
                    tempstr2 = row("freeqty").ToString
                    ' Two leading spaces line the name up under the "  Description" heading, and
                    ' Left caps it at 25 characters. Shorter names print in full.
                    tempstr4 = "  " & Left(row("nm").ToString, 25)
                    Dim tempstr_4 As String
                    ' Only the first four characters of MFG are printed. For example, "ABCDEF"
                    ' prints as "ABCD", and values of four characters or fewer print unchanged.
                    If Len(row("MFG").ToString) > 4 Then
                        tempstr_4 = row("MFG").ToString.Substring(0, 4)
                    Else
                        tempstr_4 = row("MFG").ToString
                    End If
                    tempstr5 = row("mybatch").ToString
                    Dim tempstr6 As String
                    ' A null expiry gives an empty string from ToString, which leaves the cell
                    ' blank. Any other value is converted with CDate and printed as a two-digit
                    ' month, a slash and a two-digit year.
                    If row("expdt").ToString <> "" Then
                        tempstr6 = CDate(row("expdt")).ToString("MM/yy")
                    Else : tempstr6 = ""
                    End If

                    tempstr7 = row("mrpall").ToString
                    Dim tempstr8 As String = row("prate").ToString
                    Dim tempstr9 As String = row("netamt").ToString
                    With tHdRow
                        ' Every cell is rewritten for each item.
                        .Cols(0).Text = tempstr1
                        .Cols(1).Text = tempstr2
                        .Cols(2).Text = tempstr4
                        .Cols(3).Text = tempstr_4
                        .Cols(4).Text = tempstr5
                        .Cols(5).Text = tempstr6
                        .Cols(6).Text = tempstr7
                        .Cols(7).Text = tempstr8
                        .Cols(8).Text = tempstr9
                    End With
                    ' Each call appends the row's current texts as one item line. After the loop,
                    ' tHdRow still holds the last item's values.
                    .ToTable(tHdRow)
                Next


                Dim tRL51 As HisabSys.Reports.tDosTbl
                Dim tRL52 As HisabSys.Reports.tDosTbl
                Dim tRL53 As HisabSys.Reports.tDosTbl
                Dim tRL54 As HisabSys.Reports.tDosTbl
                Dim tRL55 As HisabSys.Reports.tDosTbl
                Dim tR5 As HisabSys.Reports.tDosTbl

                tRL51 = .GetNew
                tRL52 = .GetNew
                tRL53 = .GetNew
                tRL54 = .GetNew
                tRL55 = .GetNew
                ' The footer row has four right-aligned cells. Their texts are filled in after the
                ' cells are added to tR5.
                With tRL51
                    .Text = ""
                    .Align = eHoriAlign.Right
                End With
                With tRL52
                    .Text = ""
                    .Align = eHoriAlign.Right
                End With
                With tRL53
                    .Text = ""
                    .Align = eHoriAlign.Right
                End With
                With tRL54
                    .Text = ""
                    .Align = eHoriAlign.Right
                End With

                tR5 = .GetNew
                With tR5
                    .Cols.Add(tRL51)
                    .Cols.Add(tRL52)
                    .Cols.Add(tRL53)
                    .Cols.Add(tRL54)

                End With
                ' The "NETT (Round)" figure printed is GrossAmt. It and the round-off amount both
                ' go through Tools.FormatDec with two decimal places.
                tRL51.Text = "Round Off"
                tRL52.Text = .Tools.FormatDec(RoundOffAmt, 2)
                tRL53.Text = "NETT (Round)"
                tRL54.Text = .Tools.FormatDec(GrossAmt, 2)


                Dim tCS7 As HisabSys.Reports.tDosTbl
                Dim tCS8 As HisabSys.Reports.tDosTbl
                Dim tCS9 As HisabSys.Reports.tDosTbl
                Dim tCS6 As HisabSys.Reports.tDosTbl

                tCS7 = .GetNew
                tCS8 = .GetNew
                tCS9 = .GetNew
                With tCS7
                    ' Val turns GrossAmt into a Double before it is passed to NumSpell. The result
                    ' fills the left column of the closing row.
                    .Text = .NumSpell(Val(GrossAmt))
                    .Align = eHoriAlign.Left
                End With
                With tCS8
                    .Text = "E. & O. E."
                    .Align = eHoriAlign.Left
                End With
                With tCS9
                    ' Space(5) pads the right-aligned signature line away from the right edge.
                    .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                    .Align = eHoriAlign.Right
                End With

                tCS6 = .GetNew
                With tCS6
                    .Cols.Add(tCS7)
                    .Cols.Add(tCS8)
                    .Cols.Add(tCS9)
                End With

                ' Remarks sit alone in a single-column row, taken from journal_remarks of the
                ' master row.
                Dim tCS5o As HisabSys.Reports.tDosTbl
                tCS5o = .GetNew()
                With tCS5o
                    .Text = "Remarks : " & invoice_remarks
                    .Align = eHoriAlign.Left
                End With
                Dim tCS6o As HisabSys.Reports.tDosTbl
                tCS6o = .GetNew()

                With tCS6o
                    .Cols.Add(tCS5o)
                End With

                ' Footer rows follow the item lines in this order: totals, closing line, then
                ' remarks. TableStop must come after the last ToTable so that every row is
                ' included.
                .ToTable(tR5)
                .ToTable(tCS6)
                .ToTable(tCS6o)
                .TableStop()
            End With

        End Sub


#End Region
    End Class
End Namespace
