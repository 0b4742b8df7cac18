' Builds and queues a printed "DEBIT NOTE" for one journal, laid out as a table with page header,
' item rows and summary blocks. It reads voucher number, date, remarks and the party from the
' current row of BsMaster, and the gross, round-off and adjustment figures from the current row of
' BsTran. Party name, identifier and the accDetails t4 value come from scalar queries keyed by the
' master's CrAccGUID. Item lines come from ItemLedger rows for journalGUID, sorted by hid. The
' header rows go to both ToTable and ToRepeat, the lines go to ToTable, the totals go to
' ToSummary, and TableStop ends the sequence.
Imports HisabSys
Imports DevExpress
Namespace HisabGST.oReports
    Partial Public Class WIN

#Region "PURCHASE RETURN"
        ''' <summary>
        ''' Only the current row of each binding source is read, so the caller must position
        ''' BsMaster and BsTran on the journal being printed. journalGUID is used separately to
        ''' fetch the item lines and per-item aggregates.
        ''' </summary>
        Public Function PurchaseReturn1(journalGUID As String, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
            Dim eRet As eRepoStatus = eRepoStatus.NA
            ' Page setup comes first because the WinTable created below takes this object in its
            ' constructor. Page numbering is switched on but skips the first page, and uses the
            ' prefix "Page :".
            Dim tbl As New Reports.tPgSettings
            With tbl
                .SetPaper(Reports.tPgSettings.Papers.HisabBill)
                .SetMargins(15, 10, 50, 25)
                .AutoPgNo.SwithOn = True
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20
                .ClosePreviewAfterPrint = True
            End With

            ' Every row, line and font helper used below (GetNew, ToTable, ToSummary, FormatDec,
            ' NumSpell) is called on this instance through the With block.
            Dim SMS As New Reports.WinTable(tbl, 0, Reports.WinTable.eWaitWindType.WaitWind)
            With SMS

                ' These defaults stay in place when BsMaster is Nothing or has no rows, so the
                ' note still renders, but with a blank voucher number, date and remarks.
                Dim TotalAmt As Decimal = 0, VouNo As String = "", VouDt As String = ""
                Dim Narration As String = ""
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        ' The binding source's Current row is indexed by column name, so the
                        ' master source must expose dr_amt, voucher_id, journal_dt and
                        ' journal_remarks.
                        TotalAmt = BsMaster.Current("dr_amt")
                        VouNo = BsMaster.Current("voucher_id")
                        ' The journal date is turned into display text by Tools.DateAny before it
                        ' is placed in the "DR Note No." header cell.
                        VouDt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        Narration = BsMaster.Current("journal_remarks")
                    End If
                End If

                Dim NetAmt As Decimal = 0
                Dim AddAmt As Decimal = 0
                Dim LessAmt As Decimal = 0
                Dim AdjAmt As Decimal = 0
                Dim AccountNM As String = ""
                Dim AccountIdentifier As String = ""
                Dim CrSAccount As String = ""
                Dim AddDesc As String = "Add"
                Dim LessDesc As String = "Less"
                Dim AdjDesc As String = ""
                Dim AdjDesc1 As String = "Adjustment"
                Dim RoundoffAmt As Decimal = 0
                Dim NumItems As Integer = 0
                Dim Tax As Decimal = 0
                Dim EDTotalAmt As Decimal = 0
                Dim BILLRATE As Decimal = 0
                Dim FreeRate As Decimal = 0
                Dim EDAmt As Decimal = 0
                Dim DiscountAcc As Decimal = 0
                Dim TradeDiscount As Decimal = 0
                Dim TotalDisc As Decimal = 0
                Dim BillNoStr As String = ""
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        ' NetAmt takes the GrossAmt column of the transaction row, and that value
                        ' later prints as "NETT (Round)" and is spelled out in words.
                        NetAmt = BsTran.Current("GrossAmt")
                        AddAmt = BsTran.Current("AddAmt")
                        LessAmt = BsTran.Current("LessAmt")
                        AdjAmt = BsTran.Current("AdjAmt")
                        RoundoffAmt = BsTran.Current("RoundOffAmt")
                        ' These party lookups sit inside the BsTran branch but read CrAccGUID from
                        ' BsMaster.Current, so this branch expects the master source to be
                        ' positioned on a row as well. Each GUID goes through oLIB.Strings.ToSave
                        ' before it is joined into the query text.
                        AccountNM = DataMaster.oSQL.Run.GetValue("SELECT nm FROM accList WHERE accGUID = " & oLIB.Strings.ToSave(BsMaster.Current("CrAccGUID").ToString)) 'PARTY
                        AccountIdentifier = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM accList WHERE accGUID = " & oLIB.Strings.ToSave(BsMaster.Current("CrAccGUID").ToString)) 'PARTY

                        ' The t4 value from accDetails fills the right-hand cell of the fourth
                        ' header row. When the query returns Nothing, CrSAccount keeps its empty
                        ' default and that cell prints blank.
                        Dim objCrsAcc As Object = DataMaster.oSQL.Run.GetValue("SELECT t4 FROM accDetails WHERE accGUID = " & oLIB.Strings.ToSave(BsMaster.Current("CrAccGUID").ToString)) 'PARTY
                        If Not objCrsAcc Is Nothing Then
                            ' Only a value with a non-zero length is copied in, so an empty result
                            ' and a missing result look the same on the printed note.
                            If Len(objCrsAcc) > 0 Then
                                CrSAccount = objCrsAcc
                            Else
                                CrSAccount = ""
                            End If
                        End If
                        Dim objBillNo As Object = DataMaster.oSQL.Run.GetValue("SELECT 'Bill No : ' + CONVERT(varchar(max), BillNo) + '  Bill Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        If Not objBillNo Is Nothing Then
                            If Len(objBillNo) > 0 Then
                                BillNoStr = objBillNo.ToString
                            End If
                        End If

                        NumItems = DataMaster.oSQL.Run.GetValue("SELECT COUNT(ItemGUID) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        EDTotalAmt = DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*totqty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        EDAmt = DataMaster.oSQL.Run.GetValue("SELECT SUM(billRate*qty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        BILLRATE = DataMaster.oSQL.Run.GetValue("SELECT SUM(EDamt*qty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        FreeRate = DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*freeqty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        Tax = DataMaster.oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        DiscountAcc = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        TradeDiscount = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                        TotalDisc = DiscountAcc + TradeDiscount

                        AddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        LessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        AdjDesc1 = BsTran.Current("AdjDescription").ToString.Trim
                        AddDesc = IIf(AddDesc.Length > 0, AddDesc, "Add")
                        LessDesc = IIf(LessDesc.Length > 0, LessDesc, "Less")
                        AdjDesc1 = IIf(AdjDesc1.Length > 0, AdjDesc1, "Adjustment")
                        AdjDesc = DataMaster.oSQL.Run.GetValue("SELECT nm FROM ListMaster WHERE hGUID = " & oLIB.Strings.ToSave(BsTran.Current("ID1").ToString), eConnString.BussinessOrData)
                    End If
                End If
                '=============================================== HEADER ==========================================================================
                Dim FontNORM = New Font("Arial", 9, FontStyle.Regular)
                Dim FontBOLD = .Font2Font(FontNORM, 14)

                ' r0 is the centred title row. It is queued first in the table and first in the
                ' repeat list, so it leads the page header.
                Dim r0 As Reports.tDocuTbl = .GetNew 'Report Header
                With r0
                    .Text = ":: DEBIT NOTE ::"
                    .Font = FontBOLD
                    .Color = Color.Black
                    .Width = 80
                    .Align = eHoriAlign.Center
                End With
                ' r00 to r8 are the nine column cells of the item grid. Their widths add up to 805
                ' (45+45+240+60+100+40+75+100+100), which the 780-wide summary row and the
                ' 700-wide remarks row stay inside.
                Dim r00 As Reports.tDocuTbl = .GetNew
                Dim r1 As Reports.tDocuTbl = .GetNew
                Dim r2 As Reports.tDocuTbl = .GetNew
                Dim r3 As Reports.tDocuTbl = .GetNew
                Dim r4 As Reports.tDocuTbl = .GetNew
                Dim r5 As Reports.tDocuTbl = .GetNew
                Dim r6 As Reports.tDocuTbl = .GetNew
                Dim r7 As Reports.tDocuTbl = .GetNew
                Dim r8 As Reports.tDocuTbl = .GetNew
                Dim r9 As Reports.tDocuTbl = .GetNew
                Dim r10 As Reports.tDocuTbl = .GetNew
                Dim r11 As Reports.tDocuTbl = .GetNew
                With r00
                    .Font = FontNORM
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Text = "Qty."
                    .Width = 45

                End With
                With r1
                    .Font = FontNORM
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Text = "Fr."
                    .Width = 45

                End With
                With r2
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .Color = Color.Black
                    ' The two leading spaces in the caption line up with the two spaces put in
                    ' front of each item name in the detail loop.
                    .Text = "  Description"
                    .Width = 240
                End With
                With r3

                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = "MFG"
                    .Width = 60 'mfg
                End With
                With r4
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = "Batch"
                    .Width = 100 'batch 
                End With
                With r5
                    .Font = FontNORM
                    .Text = "Exp"
                    .Width = 40 'expiry
                End With
                With r6
                    .Font = FontNORM
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Text = "MRP"
                    .Width = 75
                End With

                With r7
                    .Font = FontNORM
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Text = "P. Rate"
                    .Width = 100
                End With
                With r8
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Text = "Nett Amount"
                    .Width = 100
                End With


                ' r13 is the nine-column row template. It is cloned once for the bold caption row,
                ' then the same object is refilled and queued for every item line, so the cell
                ' order here sets the column order everywhere.
                Dim r13 = .GetNew
                With r13
                    .Cols.Add(r00)
                    .Cols.Add(r1)
                    .Cols.Add(r2)
                    .Cols.Add(r3)
                    .Cols.Add(r4)
                    .Cols.Add(r5)
                    .Cols.Add(r6)
                    .Cols.Add(r7)
                    .Cols.Add(r8)
                End With

                'Company Details
                Dim r21a As Reports.tDocuTbl = .GetNew
                Dim r15 As Reports.tDocuTbl = .GetNew
                Dim r20 As Reports.tDocuTbl = .GetNew
                Dim r14 As Reports.tDocuTbl = .GetNew

                Dim r16 As Reports.tDocuTbl = .GetNew
                Dim r17 As Reports.tDocuTbl = .GetNew
                Dim r18 As Reports.tDocuTbl = .GetNew
                Dim r19 As Reports.tDocuTbl = .GetNew

                Dim r21 As Reports.tDocuTbl = .GetNew
                Dim r22 As Reports.tDocuTbl = .GetNew
                Dim r23 As Reports.tDocuTbl = .GetNew
                Dim r24 As Reports.tDocuTbl = .GetNew

                ' The header block uses paired cells: company data in a 400-wide left cell, and
                ' note or party data in a 100-wide right cell. r21a, r15, r20 and r14 each combine
                ' one such pair into a row.
                With r16
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = Nothing
                    .Text = BusinessData.Options.Company.Name
                    .Width = 400
                End With
                With r17
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    ' Voucher number and formatted date share one cell. With no master row, this
                    ' prints as "DR Note No.   Date : " with both values blank.
                    .Text = "DR Note No. " & VouNo & "  Date : " & VouDt
                    .Width = 100
                    .Align = eHoriAlign.Left

                End With

                With r21a
                    .Cols.Add(r16)
                    .Cols.Add(r17)

                End With

                With r18
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = BusinessData.Options.Company.Address1
                    .Width = 400
                    .Align = eHoriAlign.Left
                End With
                With r19
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    ' The party name sits beside Address1, and in the next rows the party
                    ' identifier sits beside Address2 and the t4 value beside dl_no.
                    .Text = AccountNM
                    .Width = 100
                    .Align = eHoriAlign.Left
                End With
                With r15
                    .Cols.Add(r18)
                    .Cols.Add(r19)
                End With
                With r21
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = BusinessData.Options.Company.Address2
                    .Width = 400
                    .Align = eHoriAlign.Left
                End With
                With r22
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = AccountIdentifier
                    .Width = 100
                    .Align = eHoriAlign.Left
                End With
                With r20
                    .Cols.Add(r21)
                    .Cols.Add(r22)
                End With

                With r23
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = BusinessData.Options.Company.dl_no
                    .Width = 400
                    .Align = eHoriAlign.Left
                End With

                With r24
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = CrSAccount
                    .Width = 100
                    .Align = eHoriAlign.Left
                End With

                With r14
                    .Cols.Add(r23)
                    .Cols.Add(r24)
                End With

                ' The order of these ToTable calls is the top-to-bottom order of the header:
                ' title, name/note number, Address1/party, Address2/identifier, dl_no/t4, then a
                ' separator line.
                .ToTable(r0, 0)
                .ToTable(r21a, 0)
                .ToTable(r15, 0)
                .ToTable(r20, 0)
                .ToTable(r14, 0)
                .ToTable(.Line(92, eHoriAlign.Left), 0)

                ' Cloning r13 gives the caption row its own cell objects, so setting bold fonts
                ' here does not carry over to the item rows that reuse r13 later.
                Dim r206 = .GetClone(r13) 'Column Name
                ' The same bold font object is shared by all nine caption cells, indexes 0 to 8,
                ' which match the nine columns added to r13.
                Dim fn = .Font2Font(FontNORM, FontStyle.Bold)
                With r206
                    .Cols(0).Font = fn
                    .Cols(1).Font = fn
                    .Cols(2).Font = fn
                    .Cols(3).Font = fn
                    .Cols(4).Font = fn
                    .Cols(5).Font = fn
                    .Cols(6).Font = fn
                    .Cols(7).Font = fn
                    .Cols(8).Font = fn
                End With
                .ToTable(r206, 0)

                .ToTable(.Line(92, eHoriAlign.Left), 0)

                ' The same header rows are handed to ToRepeat in the order they were placed in the
                ' table, with the caption row r206 last so that it sits directly above the item
                ' lines.
                .ToRepeat(r0)
                .ToRepeat(r21a)
                .ToRepeat(r15)
                .ToRepeat(r20)
                .ToRepeat(r14)
                .ToRepeat(r206)

                '=============================================== DETAILS ==========================================================================
                Dim BSItem As New BindingSource
                ' The item query reads ItemLedger for this journal, ordered by hid, so lines print
                ' in that stored sequence. The result becomes the DataSource, and its Rows are
                ' walked below.
                BSItem.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID) & " order by hid", eConnString.BussinessOrData, -100)

                Dim aQTY As String
                Dim aFREEQTY As String
                Dim aNAME As String
                Dim aMFG As String
                Dim aBATCH As String
                Dim aEXP As String
                Dim aMRP As String
                Dim aRATE As String
                Dim aNETAMT As String


                ' DataSource is typed as Object, so reaching Rows here relies on late binding to
                ' the table returned by openQuery. A journal with no ItemLedger rows prints the
                ' header and summary with no item lines.
                For Each dr As DataRow In BSItem.DataSource.Rows
                    ' Quantities are formatted to one decimal place, while MRP, rate and net
                    ' amount are formatted to two places further down.
                    aQTY = .FormatDec(dr("qty"), 1)
                    aFREEQTY = .FormatDec(dr("freeqty"), 1)

                    ' Item names are cut to their first 25 characters and given the same two-space
                    ' indent as the "  Description" caption. For example, a 30-character name
                    ' keeps its first 25 characters.
                    aNAME = "  " & Left(dr("nm").ToString, 25)
                    ' Manufacturer text longer than four characters is cut to four, so "ABCDEF"
                    ' prints as "ABCD". Shorter values, including a null that ToString turns into
                    ' an empty string, print unchanged.
                    If Len(dr("MFG").ToString) > 4 Then
                        aMFG = dr("MFG").ToString.Substring(0, 4)
                    Else
                        aMFG = dr("MFG").ToString
                    End If
                    aBATCH = dr("mybatch").ToString
                    ' A null expiry converts to an empty string and prints blank. Any other value
                    ' is converted with CDate and shown as two-digit month and two-digit year
                    ' separated by a slash.
                    If dr("expdt").ToString <> "" Then
                        aEXP = CDate(dr("expdt")).ToString("MM/yy")
                    Else
                        aEXP = ""
                    End If
                    aMRP = .FormatDec(dr("mrpall"), 2)
                    aRATE = .FormatDec(dr("prate"), 2)
                    aNETAMT = .FormatDec(dr("netamt"), 2)

                    ' Each pass overwrites the text of all nine cells before queuing the row, so
                    ' no value from the previous item carries over into the next line.
                    With r13
                        .Cols(0).Text = aQTY
                        .Cols(1).Text = aFREEQTY
                        .Cols(2).Text = aNAME
                        .Cols(3).Text = aMFG
                        .Cols(4).Text = aBATCH
                        .Cols(5).Text = aEXP
                        .Cols(6).Text = aMRP
                        .Cols(7).Text = aRATE
                        .Cols(8).Text = aNETAMT

                    End With
                    .ToTable(r13, 0)
                Next

                '=============================================== PET BILL SUMMARY  ==========================================================================
                .ToSummary(.Line(92, eHoriAlign.Left))

                ' The four summary cells form label/value pairs: a 300-wide label with an 80-wide
                ' value, then a 320-wide label with an 80-wide value, for 780 in total.
                Dim t2c1 = .GetNew
                Dim t2c2 = .GetNew
                Dim t2c3 = .GetNew
                Dim t2c4 = .GetNew
                Dim t22c1 = .GetNew
                With t2c1
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = ""
                    .Align = eHoriAlign.Right
                    .Width = 300

                End With
                With t2c2
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = ""
                    .Align = eHoriAlign.Right
                    .Width = 80

                End With
                With t2c3
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = ""
                    .Align = eHoriAlign.Right
                    .Width = 320

                End With
                With t2c4
                    .Font = FontNORM
                    .Color = Color.Black
                    .Text = ""
                    .Align = eHoriAlign.Right
                    .Width = 80

                End With
                Dim t22 As Reports.tDocuTbl = .GetNew
                With t22
                    .Cols.Add(t2c1)
                    .Cols.Add(t2c2)
                    .Cols.Add(t2c3)
                    .Cols.Add(t2c4)
                End With

                ' Round-off and net come from the BsTran row read at the top. When no transaction
                ' row was found, both print as zero formatted to two decimals.
                t2c1.Text = "Round Off"
                t2c2.Text = .FormatDec(RoundoffAmt, 2)


                t2c3.Text = "NETT (Round)"
                t2c4.Text = .FormatDec(NetAmt, 2)
                ' Only the net value cell is made bold. Its "NETT (Round)" label keeps the regular
                ' font.
                t2c4.Bold = True



                ' The totals row is placed between two separator lines, and this block comes
                ' before the amount-in-words row.
                .ToSummary(t22)
                .ToSummary(.Line(92, eHoriAlign.Left))

                '=============================================== PET BILL SUMMARY SIGNATURE==========================================================================
                Dim t5c1 = .GetNew
                Dim t5c2 = .GetNew
                Dim t5c3 = .GetNew

                With t5c1
                    ' The amount in words is built from the same NetAmt that prints as the net
                    ' total, so the spelled-out figure and the numeric figure always show the same
                    ' value.
                    .Text = .NumSpell(Val(NetAmt))
                    .Font = FontNORM
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 445
                End With

                With t5c2

                    .Text = "E. & O. E."
                    .Width = 65
                    .Font = FontNORM
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                End With

                With t5c3
                    ' The company's signing line has no width set. The five trailing spaces keep
                    ' the right-aligned text clear of the row's right edge.
                    .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Right

                End With


                ' Words, "E. & O. E." and the signing line share one row, in that left-to-right
                ' order.
                Dim t5 = .GetNew
                With t5
                    .Cols.Add(t5c1)
                    .Cols.Add(t5c2)
                    .Cols.Add(t5c3)

                End With
                .ToSummary(t5)

                'DR NOTE REMARKS
                Dim t4c1 = .GetNew
                With t4c1
                    ' The journal remarks from the master row are printed after the "Remarks : "
                    ' prefix. With no master row, only the prefix appears.
                    .Text = "Remarks : " & Narration
                    .Font = FontNORM
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 700
                End With

                Dim t44 = .GetNew
                With t44
                    .Cols.Add(t4c1)

                End With

                ' The remarks row is the last summary item, so it prints after the amount in words
                ' and the signing line.
                .ToSummary(t44)
                ''=============================================== PET BILL End ==========================================================================

                .TableStop()

            End With

            Return eRet
        End Function
#End Region

    End Class
End Namespace
