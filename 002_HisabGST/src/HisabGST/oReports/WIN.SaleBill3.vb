' Builds and prints a GST tax invoice for one sale journal through the HisabSys WinTable report
' engine. SaleBill3 reads header values from the current row of the master binding source and
' bill-level amounts from the current row of the transaction source. It prints one line for each
' row of the item ledger's data table. Two database reads add totals over the journal's item lines
' and find the credit account's latest Receive or Journal entry. Rows are written in a fixed
' order: title and company/customer header, column heading, item lines, then summary lines for
' tax, add, less, discount, round-off and net, the amount in words and a footer, ending with
' TableStop.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.BusinessData
Imports HisabSys.Reports
Imports DevExpress.XtraEditors

Namespace HisabGST.oReports
Partial Public Class WIN
#Region "Bill Transaction"

    ''' <summary>
    ''' The caller must position BsMaster, BsTran and BsItemLedger on the bill to print. Only their
    ''' Current rows are read, except that BsItemLedger's whole DataSource table supplies the item
    ''' lines. journalID is joined into the aggregate SQL, so it must name the same journal as the
    ''' binding sources. The returned status is set once to NA and is not changed anywhere below.
    ''' </summary>
    Public Function SaleBill3(ByVal journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
        Dim oRet As eRepoStatus = eRepoStatus.NA
        ' Page setup: bill paper, fixed margins, automatic page numbers from page 2 onward with
        ' the "Page :" prefix shifted by AdjustY, and the preview closes once printed.
        Dim pg As New HisabSys.Reports.tPgSettings

        With pg
            .SetPaper(.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With
        Dim rpt As New HisabSys.Reports.WinTable(pg, 0, WinTable.eWaitWindType.WaitWind)
        ' Everything below runs inside With rpt, so bare calls such as .GetNew, .ToTable and
        ' .FormatDec go to this WinTable. Inside a nested With block the dot binds to that cell
        ' instead, so .GetCasing in the c5ab block, .NumSpell in c1ac and .RsSymbol in c1ad are
        ' called on the cell objects.
        With rpt
            Dim BillAmt As Decimal = 0
            Dim VoucherID As String = ""
            Dim BillDt As String = ""
            Dim BillNarration = ""
            ' BsMaster is optional. When it is Nothing or empty, the amount stays 0 and the
            ' voucher, date and narration stay blank, and the header prints them that way.
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    ' The values are converted implicitly to Decimal and String, so these columns
                    ' must hold values; a DBNull would fail the conversion.
                    BillAmt = BsMaster.Current("dr_amt")
                    VoucherID = BsMaster.Current("voucher_id")
                    BillDt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    BillNarration = BsMaster.Current("journal_remarks")
                End If
            End If

            Dim Discount As Boolean = False

            Dim grossAmt As Decimal = 0
            Dim itemADD As Decimal = 0
            Dim itemLess As Decimal = 0
            Dim RoundOff As Decimal = 0
            Dim pat_name As String = ""
            Dim mh_add As String = ""
            Dim Sell_Stock As String = ""
            Dim topHeadingAdd As String = "Add"
            Dim topHeadingLess As String = "Less"

            Dim network As String = ""
            Dim adjHeading As String = "Adjustment"
            Dim pat_reg_no As String = ""
            Dim adjAmt As Decimal = 0
            Dim totItem As Integer = 0
            Dim tot_mrp As Decimal = 0
            Dim tot_ED As Decimal = 0
            Dim tot_free_amt As Decimal = 0
            Dim tot_grs As Decimal = 0
            Dim tot_tax_amt As Decimal = 0
            Dim tot_nett As Decimal = 0
            Dim tot_tax As Decimal = 0
            Dim totTrade As Decimal = 0
            Dim totNett As Decimal = 0
            ' lastPayDate starts at Now and lastPayAmt at 0. They change only if the last-payment
            ' query finds a row, and the footer uses them only when the amount is above 0.
            Dim lastPayDate As Date = Now
            Dim lastPayAmt As Decimal = 0
            Dim lastPayRemark As String = ""
            ' Everything from here to the last-payment lookup needs BsTran to have a current row.
            ' Without one, all totals stay 0 and the Add, Less and Adjustment headings keep their
            ' defaults.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    grossAmt = BsTran.Current("GrossAmt")
                    itemADD = BsTran.Current("AddAmt")
                    itemLess = BsTran.Current("LessAmt")
                    adjAmt = BsTran.Current("AdjAmt")
                    RoundOff = BsTran.Current("RoundOffAmt")
                    pat_name = BsTran.Current("T1")
                    mh_add = BsTran.Current("T11")
                    ' These three values, and RouteName further down, come from BsItemLedger's
                    ' current row, not from BsTran, so BsItemLedger must be set and non-empty
                    ' whenever BsTran has rows.
                    Sell_Stock = BsItemLedger.Current("CrAcGSTN").ToString
                    Discount = BsItemLedger.Current("OtherState")
                    pat_reg_no = BsItemLedger.Current("RegNo").ToString
                    ' Without a GROUP BY this aggregate returns one row even when the journal has
                    ' no item lines. COUNT then gives 0 but every SUM gives NULL, so each SUM is
                    ' wrapped in ISNULL to give 0 instead. The left outer join keeps item
                    ' lines with no ItemsList match in the count. For such a line ConversionRatio
                    ' is NULL, so its MRP term is NULL and SUM skips it.
                    Dim sql = "SELECT COUNT(ItemTran.ItemID) as totCount," _
                & "ISNULL(SUM((mrpall*totqty)/ConversionRatio),0) as totMRP," _
                & "ISNULL(SUM(NetAmt),0) as totAmount," _
                & "ISNULL(SUM(billRate*qty),0) as totTrade," _
                & "ISNULL(SUM(EDamt*qty),0) as totED," _
                & "ISNULL(SUM(mrpall*freeqty),0) as totFree," _
                & "ISNULL(SUM(TaxAmt),0) as totTax" _
                & " FROM itemtran left outer join ItemsList on ItemTran.ItemID=ItemsList.hID" _
                & " WHERE journalID = " & journalID.ToString
                    ' The aggregate yields a single row, so the loop assigns each total once, and
                    ' HasRows guards the read. The ISNULL-protected columns convert straight into
                    ' Decimal and Integer.
                    Using ocmd = oSQL.Run.Reader(sql, eConnString.BussinessOrData)
                        If ocmd.HasRows Then
                            Do While ocmd.Read
                                totItem = ocmd("totCount")
                                tot_mrp = ocmd("totMRP")
                                totNett = ocmd("totAmount")
                                totTrade = ocmd("totTrade")
                                tot_ED = ocmd("totED")
                                tot_free_amt = ocmd("totFree")
                                tot_tax = ocmd("totTax")
                            Loop
                        End If
                    End Using
                    tot_nett = tot_grs + tot_tax_amt
                    ' Each heading joins a fixed word with the trimmed description; for example,
                    ' AddDescription "Freight " gives "Add Freight". adjHeading uses the
                    ' description alone and falls back to "Adjustment" when it trims to empty.
                    topHeadingAdd = "Add " & BsTran.Current("AddDescription").ToString().Trim
                    topHeadingLess = "Less " & BsTran.Current("LessDescription").ToString().Trim

                    adjHeading = BsTran.Current("AdjDescription").ToString().Trim
                    topHeadingAdd = IIf(topHeadingAdd.Length > 0, topHeadingAdd, "Add")
                    topHeadingLess = IIf(topHeadingLess.Length > 0, topHeadingLess, "Less")
                    adjHeading = IIf(adjHeading.Length > 0, adjHeading, "Adjustment")
                    ' RouteName is printed only as the doctor reference when the bill narration is
                    ' empty.
                    network = BsItemLedger.Current("RouteName")
                    Dim crAccID As Long = 0
                    ' crAccID stays 0 when BsMaster is empty or CrAccID does not parse as a Long,
                    ' and the query then looks for entries with CrAccID 0.
                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then Long.TryParse(BsMaster.Current("CrAccID").ToString, crAccID)
                    ' Takes the newest journal row for this credit account whose entryScreen is
                    ' Receive or Journal, by journal_dt descending. Its date, debit amount and
                    ' remarks feed the footer's last-payment text.
                    Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & crAccID.ToString & " And (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If dt.Rows.Count > 0 Then
                            ' journal_dt goes through ToString and an implicit String-to-Date
                            ' conversion. Val turns an empty or non-numeric dr_amt into 0, which
                            ' hides the last-payment text.
                            lastPayDate = dt.Rows(0).Item("journal_dt").ToString
                            lastPayAmt = Val(dt.Rows(0).Item("dr_amt").ToString)
                            lastPayRemark = dt.Rows(0).Item("journal_remarks").ToString
                        End If
                    End Using

                End If

            End If

            'setUp Font
            Dim _FontNm = New Font("Arial", 9, FontStyle.Regular)
            ' FontBig is derived from the base Arial 9 font with size 11 and is used only for the
            ' TAX INVOICE title.
            Dim FontBig = .Font2Font(_FontNm, 11)

            '===============header=======================
            Dim cTitle As tDocuTbl = .GetNew()
            With cTitle
                .Text = "TAX INVOICE" : .Font = FontBig : .Color = System.Drawing.Color.Black : .Width = 80 : .Align = eHoriAlign.Center
            End With

            'define column 
            Dim c1 As tDocuTbl = .GetNew()
            Dim c2 As tDocuTbl = .GetNew()
            Dim c3 As tDocuTbl = .GetNew()
            Dim c4 As tDocuTbl = .GetNew()
            Dim c5 As tDocuTbl = .GetNew()
            Dim c6 As tDocuTbl = .GetNew()
            Dim c7 As tDocuTbl = .GetNew()
            Dim c8 As tDocuTbl = .GetNew()
            Dim c9 As tDocuTbl = .GetNew()
            Dim c10 As tDocuTbl = .GetNew()
            Dim c11 As tDocuTbl = .GetNew()
            Dim c12 As tDocuTbl = .GetNew()
            Dim c21 As tDocuTbl = .GetNew()
            Dim c22 As tDocuTbl = .GetNew()

            ' c1 to c12 define the item columns in print order: qty, description, HSN, maker,
            ' batch, expiry, MRP, rate, SGST%, CGST%, amount and a zero-width empty cell. Their
            ' widths add up to 769 (40+195+40+50+109+40+50+55+55+55+80+0). Every item row adds
            ' them in this same order, so Cols index n means the same column in the heading and in
            ' each line.
            With c1
                .Text = "Qty." : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 40

            End With
            With c2
                .Text = "  Description" : .Font = New Font("Arial", 8, FontStyle.Regular) : .Color = System.Drawing.Color.Black : .Width = 195

            End With
            With c3
                .Text = "HSN" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 40

            End With
            With c4
                .Text = "MFG" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Width = 50

            End With
            With c5
                .Text = "Batch" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Width = 109
            End With
            With c6
                .Text = "Exp" : .Font = _FontNm : .Width = 40
            End With
            With c7
                .Text = "MRP" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 50
            End With
            With c8
                .Text = "Rate" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 55
            End With
            With c9
                .Text = "SGST%" : .Font = New Font("Arial", 8, FontStyle.Regular) : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 55
            End With
            With c10
                .Text = "CGST%" : .Font = New Font("Arial", 8, FontStyle.Regular) : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 55
            End With
            With c11
                .Text = "Amount" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 80
            End With
            With c12
                .Text = "" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 0
            End With


            'setUp row
            Dim row0 As tDocuTbl = .GetNew
            ' row0 is the column template. It is never written itself; it is only passed to
            ' GetClone to make rowHead.
            With row0
                .Cols.Add(c1)
                .Cols.Add(c2)
                .Cols.Add(c3)
                .Cols.Add(c4)
                .Cols.Add(c5)
                .Cols.Add(c6)
                .Cols.Add(c7)
                .Cols.Add(c8)
                .Cols.Add(c9)
                .Cols.Add(c10)
                .Cols.Add(c11)
                .Cols.Add(c12)
            End With

            Dim rowTop1 As tDocuTbl = .GetNew()
            Dim rowTop2 As tDocuTbl = .GetNew()
            Dim rowTop3 As tDocuTbl = .GetNew()
            Dim rowTop4 As tDocuTbl = .GetNew()
            ' Each of the four header rows pairs a 400-wide company cell on the left with a
            ' 100-wide bill cell on the right. The pairs are: name with memo number and date,
            ' address 1 with patient, address 2 with patient address, and registration numbers
            ' with the referring doctor.
            Dim c13 As tDocuTbl = .GetNew()
            Dim c14 As tDocuTbl = .GetNew()
            Dim c16 As tDocuTbl = .GetNew()
            Dim c15 As tDocuTbl = .GetNew()
            Dim c18 As tDocuTbl = .GetNew()
            Dim c17 As tDocuTbl = .GetNew()
            Dim c20 As tDocuTbl = .GetNew()
            Dim c19 As tDocuTbl = .GetNew()
            With c13
                .Text = BusinessData.Options.Company.Name : .Font = New Font("Arial", 12, FontStyle.Bold) : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 400
            End With
            With c14
                .Text = "Memo No. " & VoucherID & "  Memo Date : " & BillDt : .Font = New Font("Arial", 11, FontStyle.Bold) : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 100
            End With
            With rowTop1
                .Cols.Add(c13)
                .Cols.Add(c14)
            End With

            With c16
                .Text = BusinessData.Options.Company.Address1 : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 400
            End With
            With c15
                ' Trim affects only the comparison. A name stored as "Cash " still prints as plain
                ' "Cash", and any other name prints as "Patient : " plus the trimmed name.
                If Trim(pat_name) <> "Cash" Then
                    .Text = "Patient : " & pat_name.Trim
                Else
                    .Text = "Cash"
                End If
                .Font = New Font("Arial", 9, FontStyle.Bold) : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 100
            End With
            With rowTop2
                .Cols.Add(c16)
                .Cols.Add(c15)
            End With

            With c18
                .Text = BusinessData.Options.Company.Address2 : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 400
            End With
            With c17
                If Len(mh_add) > 0 Then
                    .Text = "Address : " & mh_add.Trim
                Else
                    .Text = ""
                End If
                .Font = _FontNm
                .Color = System.Drawing.Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With rowTop3
                .Cols.Add(c18)
                .Cols.Add(c17)
            End With

            With c20
                ' tin and dl_no are used untrimmed, and the trimmed reg_no follows dl_no directly
                ' with no separator.
                .Text = "GSTN : " & BusinessData.Options.Company.tin + "  DL : " + BusinessData.Options.Company.dl_no + BusinessData.Options.Company.reg_no.Trim
                .Font = _FontNm
                .Color = System.Drawing.Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With c19
                ' The bill narration, when present, is printed as the referring doctor; otherwise
                ' the RouteName from the item ledger is used.
                If Len(BillNarration) > 0 Then
                    .Text = "Ref. by. Dr. " & BillNarration
                Else
                    .Text = "Ref. by. Dr. " & network
                End If
                .Font = _FontNm
                .Color = System.Drawing.Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With rowTop4
                .Cols.Add(c20)
                .Cols.Add(c19)
            End With

            'add row to table
            .ToTable(cTitle, 0)
            .ToTable(rowTop1, 0)
            .ToTable(rowTop2, 0)
            .ToTable(rowTop3, 0)
            .ToTable(rowTop4, 0)

            ' rowHead is taken from GetClone of row0. All twelve cells, index 0 to 11, are then
            ' set bold with a top and bottom border.
            Dim rowHead As tDocuTbl = .GetClone(row0)
            Dim _FontBold = .Font2Font(_FontNm, FontStyle.Bold)
            With rowHead
                .Cols(0).Font = _FontBold
                .Cols(1).Font = _FontBold
                .Cols(2).Font = _FontBold
                .Cols(3).Font = _FontBold
                .Cols(4).Font = _FontBold
                .Cols(5).Font = _FontBold
                .Cols(6).Font = _FontBold
                .Cols(7).Font = _FontBold
                .Cols(8).Font = _FontBold
                .Cols(9).Font = _FontBold
                .Cols(10).Font = _FontBold
                .Cols(11).Font = _FontBold
            End With
            With rowHead
                .Cols(0).CellBorder = eCellBorder.TopBottom
                .Cols(1).CellBorder = eCellBorder.TopBottom
                .Cols(2).CellBorder = eCellBorder.TopBottom
                .Cols(3).CellBorder = eCellBorder.TopBottom
                .Cols(4).CellBorder = eCellBorder.TopBottom
                .Cols(5).CellBorder = eCellBorder.TopBottom
                .Cols(6).CellBorder = eCellBorder.TopBottom
                .Cols(7).CellBorder = eCellBorder.TopBottom
                .Cols(8).CellBorder = eCellBorder.TopBottom
                .Cols(9).CellBorder = eCellBorder.TopBottom
                .Cols(10).CellBorder = eCellBorder.TopBottom
                .Cols(11).CellBorder = eCellBorder.TopBottom
            End With
            .ToTable(rowHead, 0)

            ' ToRepeat receives exactly the rows just sent to ToTable, in the same order. Keep the
            ' two lists in step when adding or removing a header row.
            .ToRepeat(cTitle)
            .ToRepeat(rowTop1)
            .ToRepeat(rowTop2)
            .ToRepeat(rowTop3)
            .ToRepeat(rowTop4)
            .ToRepeat(rowHead)

            ' tRow and the pk strings hold one item line's formatted texts and are recomputed on
            ' every pass of the loop.
            Dim tRow As DataRow

            Dim pk1 As String
            Dim pk2 As String
            Dim pk3a As String
            Dim pk3b As String
            Dim pk3c As String
            Dim pk4 As String
            Dim pk5 As String
            Dim pk7 As String
            Dim pk9 As String
            Dim pk10 As String
            Dim pk11 As String
            Dim pk12 As String
            Dim pk13 As String

            'for each line-item
            For Each tRow In BsItemLedger.DataSource.Rows

                ' Quantity is formatted with one decimal here, and its cell is given DecPlace 0
                ' below.
                pk1 = .FormatDec(CDec(tRow("qty")), 1)
                ' Name and drug type are joined first and then cut to 23 characters, so a long
                ' name loses the drug type. A 20-character name with " (TAB)" keeps only " (T".
                ' The two leading spaces are added after the cut.
                If tRow("DrugType").ToString.Trim <> "" Then
                    pk2 = "  " & Left(tRow("nm").ToString.Trim & " (" & tRow("DrugType").ToString.Trim & ")", 23)
                Else
                    pk2 = "  " & Left(tRow("nm").ToString.Trim, 23)
                End If
                If tRow("hsn").ToString.Trim = "" Then
                    pk3a = ""
                Else
                    ' Only the first 4 characters of the HSN are kept, so 30049099 prints as 3004.
                    pk3a = Left(tRow("hsn").ToString.Trim, 4)
                End If
                ' MFG is cut to 4 characters without trimming, so leading spaces count toward the
                ' four.
                If Len(tRow("MFG").ToString) > 4 Then
                    pk3b = tRow("MFG").ToString.Substring(0, 4)
                Else
                    pk3b = tRow("MFG").ToString
                End If
                pk3c = tRow("mybatch").ToString.Trim
                ' A DBNull expiry gives an empty string here and prints blank. Otherwise CDate
                ' parses it, and it prints as two-digit month and year separated by a slash.
                If tRow("expdt").ToString <> "" Then
                    pk4 = CDate(tRow("expdt")).ToString("MM/yy")
                Else
                    pk4 = ""
                End If
                pk5 = .FormatDec(CDec(tRow("mrpall")), 2)
                pk7 = .FormatDec(CDec(tRow("billrate")), 2)
                ' The tax percent is split evenly between SGST and CGST: 12 gives 6 in both
                ' columns and 5 gives 2.5. Zero or negative prints 0.
                If tRow("taxpercent") > 0 Then
                    pk9 = (tRow("taxpercent") / 2).ToString
                Else
                    pk9 = "0"
                End If

                If tRow("taxpercent") > 0 Then
                    pk10 = (tRow("taxpercent") / 2).ToString
                Else
                    pk10 = "0"
                End If
                pk11 = .FormatDec(CDec(tRow("NetAmt")), 2)
                pk12 = tRow("remarks").ToString.Trim
                pk13 = ""
                ' A line with remarks is marked by underlining its description and MRP; the remark
                ' text itself is not printed. The font is set on c2 and c7 in both branches so
                ' each row gets the font for its own remarks value, not the previous row's.
                If Len(pk12) > 0 Then
                    c2.Font = New Font("Arial", 8, FontStyle.Underline)
                    c7.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    c2.Font = New Font("Arial", 8, FontStyle.Regular)
                    c7.Font = New Font("Arial", 9, FontStyle.Regular)
                End If
                If Len(pk13) > 0 Then
                    pk2 = "  " & Left(tRow("nm").ToString, 23) & "(" & Left(tRow("DrugType").ToString, 2) & ")"
                    c2.Font = New Font("Arial", 8, FontStyle.Bold)
                End If

                ' The SGST% and CGST% headings use Arial 8, while item values put these cells back
                ' on the base Arial 9 font.
                c9.Font = _FontNm
                c10.Font = _FontNm
                ' Each item gets a fresh row from GetNew, and c1 to c12 are added in heading
                ' order, so the Cols indexes below match the column list.
                Dim row1 As tDocuTbl = .GetNew
                With row1
                    .Cols.Add(c1)
                    .Cols.Add(c2)
                    .Cols.Add(c3)
                    .Cols.Add(c4)
                    .Cols.Add(c5)
                    .Cols.Add(c6)
                    .Cols.Add(c7)
                    .Cols.Add(c8)
                    .Cols.Add(c9)
                    .Cols.Add(c10)
                    .Cols.Add(c11)
                    .Cols.Add(c12)
                End With

                'cell content
                With row1
                    .Cols(0).Text = pk1
                    .Cols(0).DecPlace = 0
                    .Cols(1).Text = pk2
                    If Len(pk12) > 0 Then
                        .Cols(1).Underline = True
                    Else
                        .Cols(1).Underline = False
                    End If
                    .Cols(2).Text = pk3a
                    ' HSN, maker and batch are flagged SkipAsNumber, and the two tax percent cells
                    ' get DecPlace 1.
                    .Cols(2).SkipAsNumber = True
                    .Cols(3).Text = pk3b
                    .Cols(3).SkipAsNumber = True
                    .Cols(4).Text = pk3c
                    .Cols(4).SkipAsNumber = True
                    .Cols(5).Text = pk4
                    If Len(pk12) > 0 Then
                        .Cols(6).Underline = True
                    Else
                        .Cols(6).Underline = False
                    End If
                    .Cols(6).Text = pk5
                    .Cols(7).Text = pk7
                    .Cols(8).Text = pk9
                    .Cols(8).DecPlace = 1
                    .Cols(9).Text = pk10
                    .Cols(9).DecPlace = 1
                    .Cols(10).Text = pk11
                End With
                'add row to table
                .ToTable(row1, 0)
            Next

            'Summary
            Dim c1z As tDocuTbl = .GetNew()
            ' c1z to c8z serve two summary lines: first labels with a top border, then values with
            ' no border. Their widths total 780 (six of 90, then 160 and 80).
            Dim c2z As tDocuTbl = .GetNew()
            Dim c3z As tDocuTbl = .GetNew()
            Dim c4z As tDocuTbl = .GetNew()
            Dim c5z As tDocuTbl = .GetNew()
            Dim c6z As tDocuTbl = .GetNew()
            Dim c7z As tDocuTbl = .GetNew()
            Dim c8z As tDocuTbl = .GetNew()

            With c1z
                .Text = "Tot Items" : .Align = eHoriAlign.Right : .Width = 90 : .SkipAsNumber = True
            End With
            With c2z
                .Text = "Taxable Amt" : .Align = eHoriAlign.Right : .Width = 90
            End With
            With c3z
                .Text = "Tot ED" : .Align = eHoriAlign.Right : .Width = 90
            End With
            With c4z
                .Text = "Tot Free" : .Align = eHoriAlign.Right : .Width = 90
            End With
            With c5z
                .Text = "Tot GST" : .Align = eHoriAlign.Right : .Width = 90
            End With
            With c6z
                .Text = "" : .Width = 90
            End With
            With c7z
                .Text = "Gross Total" : .Align = eHoriAlign.Right : .Width = 160
            End With
            With c8z
                ' rpt.FormatDec is named explicitly because a bare .FormatDec inside With c8z
                ' would bind to the cell. This totTrade text is replaced by totNett before row3 is
                ' written.
                .Text = rpt.FormatDec(totTrade, 2) : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 80
            End With

            Dim row3 As tDocuTbl = .GetNew
            With row3
                .Cols.Add(c1z)
                .Cols.Add(c2z)
                .Cols.Add(c3z)
                .Cols.Add(c4z)
                .Cols.Add(c5z)
                .Cols.Add(c6z)
                .Cols.Add(c7z)
                .Cols.Add(c8z)
            End With
            With row3
                .Cols(0).CellBorder = eCellBorder.Top
                .Cols(1).CellBorder = eCellBorder.Top
                .Cols(2).CellBorder = eCellBorder.Top
                .Cols(3).CellBorder = eCellBorder.Top
                .Cols(4).CellBorder = eCellBorder.Top
                .Cols(5).CellBorder = eCellBorder.Top
                .Cols(6).CellBorder = eCellBorder.Top
                .Cols(7).CellBorder = eCellBorder.Top
            End With

            ' The summary reuses cell objects and rewrites their texts between ToSummary calls.
            ' The code relies on each call using the texts current at that moment, so the order of
            ' assignments and calls decides what each line shows.
            c1z.Text = "Tot Items"
            c2z.Text = "Taxable AMT"
            c3z.Text = "Tot CGST"
            c4z.Text = "Tot SGST"
            c5z.Text = "Tot GST"

            c7z.Text = .GetCasing("Gross Total", eStrngCase.Proper)
            ' Gross Total shows totNett, the SUM of NetAmt over the journal's item lines.
            c8z.Text = .FormatDec(totNett, 2)

            .ToSummary(row3)

            Dim row4 As tDocuTbl = .GetNew
            With row4
                .Cols.Add(c1z)
                .Cols.Add(c2z)
                .Cols.Add(c3z)
                .Cols.Add(c4z)
                .Cols.Add(c5z)
                .Cols.Add(c6z)
                .Cols.Add(c7z)
                .Cols.Add(c8z)
            End With
            With row4
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With

            ' This is the value line under the labels: item count, taxable amount from the
            ' master's dr_amt, and tot_tax halved for CGST and SGST. For example, tot_tax 37.50
            ' prints 18.75, 18.75 and 37.50. The last pair shows the Add heading and itemADD.
            c1z.Text = .FormatDec(totItem, 0)
            c2z.Text = .FormatDec(BillAmt, 2)

            c3z.Text = .FormatDec(tot_tax / 2, 2)
            c4z.Text = .FormatDec(tot_tax / 2, 2)
            c5z.Text = .FormatDec(tot_tax, 2)
            c7z.Text = .GetCasing(topHeadingAdd, eStrngCase.Proper)
            c8z.Text = .FormatDec(itemADD, 2)
            .ToSummary(row4)
            ' c1ab to c6ab form row7, which is written three times with changed texts: the Less
            ' line, then print time with discount and round-off, then NETT. The widths total 780
            ' (four of 90, then 340 and 80).
            Dim c1ab As tDocuTbl = .GetNew()
            Dim c2ab As tDocuTbl = .GetNew()
            Dim c3ab As tDocuTbl = .GetNew()
            Dim c4ab As tDocuTbl = .GetNew()
            Dim c5ab As tDocuTbl = .GetNew()
            Dim c6ab As tDocuTbl = .GetNew()
            Dim c7ab As tDocuTbl = .GetNew()

            With c1ab
                .Text = "" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 90
            End With
            With c2ab
                .Text = "" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 90
            End With
            With c3ab
                .Text = "" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 90
            End With
            With c4ab
                .Text = "" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 90
            End With
            With c5ab
                .Text = .GetCasing(topHeadingLess, eStrngCase.Proper) : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right : .Width = 340
            End With
            With c6ab
                .Text = .FormatDec(itemLess, 2) : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 80
            End With

            Dim row7 As tDocuTbl = .GetNew
            With row7
                .Cols.Add(c1ab)
                .Cols.Add(c2ab)
                .Cols.Add(c3ab)
                .Cols.Add(c4ab)
                .Cols.Add(c5ab)
                .Cols.Add(c6ab)
            End With

            ' The first row7 line holds only the Less heading and itemLess; the four left cells
            ' are still empty.
            .ToSummary(row7)

            ' TimeOfDay gives the current clock time, printed in short format.
            c1ab.Text = "Printed at"
            c2ab.Text = TimeOfDay.ToShortTimeString

            Dim dscAmt As Decimal = 0
            '-----Discount-------
            dscAmt = tot_mrp - grossAmt
            ' Discount is total MRP minus the gross amount and shows only when above 1. For
            ' example, MRP 1250.00 and gross 1180.00 print 70.00 in bold Arial 12, while a
            ' difference of 0.60 leaves both cells blank.
            If dscAmt > 1 Then

                c3ab.Text = "Discount"
                c3ab.Bold = True
                c4ab.Text = .FormatDec(tot_mrp - grossAmt, 2)
                c4ab.Bold = True
                c4ab.Font = New Font("Arial", 12, FontStyle.Bold)
            Else
                c3ab.Text = ""
                c4ab.Text = ""

            End If

            c5ab.Text = "Round Off"
            c6ab.Text = .FormatDec(RoundOff, 2)
            .ToSummary(row7)

            ' The third row7 line clears the four left cells, which still hold the print time and
            ' discount, and prints grossAmt as the net. c6ab stays bold after this.
            c1ab.Text = ""
            c2ab.Text = ""
            c3ab.Text = ""
            c4ab.Text = ""
            c5ab.Text = "NETT (Round)"
            c6ab.Text = .FormatDec(grossAmt, 2)
            c6ab.Bold = True
            .ToSummary(row7)
            Dim c1ac As tDocuTbl = .GetNew()
            Dim c2ac As tDocuTbl = .GetNew()
            Dim c3ac As tDocuTbl = .GetNew()


            With c1ac
                ' The amount in words comes from NumSpell on grossAmt, so it matches the NETT
                ' (Round) figure.
                .Text = .NumSpell(Val(grossAmt)) : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 455
            End With
            With c2ac
                .Text = "" : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 65
            End With
            With c3ac
                .Text = "" : .Font = New Font("Arial", 10, FontStyle.Bold) : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right
            End With


            Dim row8 As HisabSys.Reports.tDocuTbl = .GetNew
            With row8
                .Cols.Add(c1ac)
                .Cols.Add(c2ac)
                .Cols.Add(c3ac)
            End With
            .ToSummary(row8)

            Dim c1ad As tDocuTbl = .GetNew()
            Dim c2ad As tDocuTbl = .GetNew()
            Dim c3ad As tDocuTbl = .GetNew()

            With c1ad
                ' Footer precedence: bill remarks from oOPTION1 come first, then the last-payment
                ' text when its amount is above 0, and otherwise the plain text.
                If Len(oOPTION1.billRemarks) > 0 Then
                    .Text = "[Powered by Hisab] :: " & oOPTION1.billRemarks
                Else
                    If lastPayAmt > 0 Then
                        ' The last payment prints as the currency symbol and amount, then the date
                        ' as day-month-year with dashes, then the entry's remarks.
                        .Text = "Powered by Hisab :: Last payment received " & .RsSymbol.ToString & " " & lastPayAmt.ToString & "  Date: " & lastPayDate.ToString("dd-MM-yyyy") & " " & lastPayRemark
                    Else
                        .Text = "[Powered by Hisab]"
                    End If

                End If
                .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 455
            End With
            With c2ad
                .Text = "E. & O. E." : .Font = _FontNm : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Left : .Width = 65
            End With
            With c3ad
                ' The signature cell has no Width set, and Space(5) pads the company name on the
                ' right.
                .Text = "For " & BusinessData.Options.Company.Name & Space(5) : .Font = New Font("Arial", 10, FontStyle.Bold) : .Color = System.Drawing.Color.Black : .Align = eHoriAlign.Right
            End With

            Dim row9 As HisabSys.Reports.tDocuTbl = .GetNew
            With row9
                .Cols.Add(c1ad)
                .Cols.Add(c2ad)
                .Cols.Add(c3ad)
            End With
            .ToSummary(row9)

            ' TableStop closes the table after the footer line, and nothing more is written to rpt
            ' after it.
            .TableStop()
        End With
        Return oRet
    End Function

#End Region


End Class
End Namespace
