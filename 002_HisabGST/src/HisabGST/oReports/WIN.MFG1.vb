' Builds a printable production memo for one manufacturing journal. It prints a header with the
' company name, address, memo number and date. Below that is a three-block grid that lists
' raw-material consumption, finished production and expenses side by side, followed by a totals
' section and two signature captions. The three BindingSources fill the grid row by row, while the
' totals come from separate SQL aggregates keyed by journalGUID. Everything goes onto one
' WinTable: cells come from GetNew, are grouped into row tables, and are emitted in call order
' through ToTable for the header and grid and ToSummary for the closing section, ending with
' TableStop.
Namespace HisabGST.oReports
Partial Public Class WIN

 
    ''' <summary>
    ''' Lays the memo out in a fixed top-to-bottom order, so moving a ToTable or ToSummary call
    ''' moves that row on the page. cMemonumber and cDateValue are printed exactly as passed, with
    ''' no parsing. journalGUID is used only by the totals queries, not by the grid rows.
    ''' </summary>
    Public Function MFG1(ByVal cMemonumber As String, ByVal cDateValue As String, ByVal journalGUID As String, ByVal bsConsumption As System.Windows.Forms.BindingSource, ByVal bsProduction As System.Windows.Forms.BindingSource, ByVal bsExpenses As System.Windows.Forms.BindingSource) As eRepoStatus
        Dim eRet As eRepoStatus = eRepoStatus.NA
        ' Page setup: page numbers carry the "Page :" prefix and are skipped on page 1
        ' (SkipPage1), and the preview closes once the document is printed.
        Dim Pg As New HisabSys.Reports.tPgSettings
        With Pg
            .SetPaper(.Papers.HisabBill)
            .SetMargins(10, 10, 10, 20)
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With
        Dim oWinTable As HisabSys.Reports.WinTable

        ' n1 ends up as the largest of the three row counts, so the grid gets enough lines for the
        ' longest list. For example, counts 3, 1 and 2 give n1 = 3. If all three sources are
        ' empty, n1 stays 0 and no grid body rows are emitted, though the grid heading is still
        ' printed.
        Dim n1 As Integer = 0
        Dim a() As Integer
        a = {bsConsumption.Count, bsProduction.Count, bsExpenses.Count}

        ' The array always holds three elements, so UBound(a) is 2 and the loop checks exactly the
        ' three counts.
        For i = 0 To UBound(a)
            If a(i) > n1 Then
                n1 = a(i)
            End If
        Next

        If True Then
            ' Every row below goes through this single WinTable, and the order of the ToTable and
            ' ToSummary calls is the order on the page.
            oWinTable = New HisabSys.Reports.WinTable(Pg, 0, HisabSys.Reports.WinTable.eWaitWindType.WaitWind)
            With oWinTable
                ''********* Define font for table *************
                Dim fn = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
                Dim fnb = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
                Dim fn8 = New System.Drawing.Font("Arial", 8, FontStyle.Regular)
                ' The title font is obtained through Font2Font from the 9-point regular font, with
                ' size 11 and bold style passed in.
                Dim font1 As Font = .Font2Font(fn, 11, FontStyle.Bold)

                ' Designing for bill heading 
                Dim tabHead1 As HisabSys.Reports.tDocuTbl = .GetNew
                With tabHead1
                    .Text = "Production Details"
                    .Font = font1
                    .Color = Color.Black
                    .Width = 80
                    .Align = HisabSys.eHoriAlign.Center
                End With
                .ToTable(tabHead1, 0)

                ''******** Designing for The company name address ****************
                Dim tabl As HisabSys.Reports.tDocuTbl = .GetNew
                ' Five cell objects make up one header row: a 400-wide company text cell, two
                ' empty 100-wide spacer cells, a label cell and its value cell. They are filled
                ' once for the name and memo-number row, then refilled for the address and date
                ' row.
                Dim TabRow As HisabSys.Reports.tDocuTbl = .GetNew
                Dim TabRow2 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabHead2b As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabHead4 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabHead2f As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabHead2c As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabHead2d As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabHead2e As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabHead2a As HisabSys.Reports.tDocuTbl = .GetNew

                With tabHead2f
                    .Text = HisabSys.BusinessData.Options.Company.Name
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 400
                End With


                With tabHead2c
                    .Text = ""
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 100
                End With

                With tabHead2d
                    .Text = ""
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 100
                End With

                With tabHead2e
                    .Text = "Memo No. "
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 100
                End With

                With tabHead2a
                    .Text = cMemonumber
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 200
                End With


                With TabRow
                    .Cols.Add(tabHead2f)
                    .Cols.Add(tabHead2c)
                    .Cols.Add(tabHead2d)
                    .Cols.Add(tabHead2e)
                    .Cols.Add(tabHead2a)

                    ' The memo-number column is flagged SkipAsNumber, the same flag the totals row
                    ' later sets on all of its columns.
                    .Cols(4).SkipAsNumber = True
                End With
                .ToTable(TabRow)

                ' The same five cells are refilled for the second header row. This refill happens
                ' only after TabRow has been passed to ToTable, and TabRow2 builds its own Cols
                ' list from the refilled cells.
                With tabHead2f
                    .Text = HisabSys.BusinessData.Options.Company.Address1
                    .Font = fn
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 400
                End With
                With tabHead2c
                    .Text = ""
                    .Font = fn
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 100
                End With
                With tabHead2d
                    .Text = ""
                    .Font = fn
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 100
                End With
                With tabHead2e
                    .Text = "Date"
                    .Font = fn
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 100
                End With
                With tabHead2a
                    .Text = cDateValue
                    .Font = fn
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    ' The date value cell is 100 wide, while the memo-number value cell was 200
                    ' wide, so the second header row totals 800 against 900 for the first.
                    .Width = 100
                End With
                ''********** Include in the table 
                With TabRow2
                    .Cols.Add(tabHead2f)
                    .Cols.Add(tabHead2c)
                    .Cols.Add(tabHead2d)
                    .Cols.Add(tabHead2e)
                    .Cols.Add(tabHead2a)
                End With
                .ToTable(TabRow2)


                With tabHead4
                    .Text = " "
                    .Font = fn
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    ' The spacer cell spans 830, close to the 835 total of the grid columns
                    ' defined below.
                    .Width = 830
                End With

                ''**** Render table
                With tabl
                    .Cols.Add(tabHead4)
                End With
                ' The first pass emits a blank full-width spacer row beneath the header.
                .ToTable(tabl)

                With tabl
                    ' The same tabl and cell are added to again and emitted a second time with a
                    ' bottom border on the first column, drawing a rule under the header block.
                    .Cols.Add(tabHead4)
                    .Cols(0).CellBorder = HisabSys.eCellBorder.Bottom
                End With
                .ToTable(tabl)


                ''*********** production table type 1 *********

                ''*********** production table row 1 for cell 1 *********

                Dim tabcell1 As HisabSys.Reports.tDocuTbl = .GetNew
                ' Twelve cells define the grid. The raw-material block is name 155, qty 45, rate
                ' 50 and amount 65, followed by a 15-wide divider. The finished-material block
                ' repeats those widths and is followed by a second divider. The expense block is
                ' name 115 and amount 60, giving 835 across all columns.
                Dim tabcell2 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell3 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell4 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell5 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell6 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell7 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell8 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell9 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell10 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell11 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell12 As HisabSys.Reports.tDocuTbl = .GetNew

                With tabcell1
                    .Text = "Raw materials"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 155
                End With
                With tabcell2
                    .Text = "Qty"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 45
                End With
                With tabcell3
                    .Text = "Rate"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 50
                End With
                With tabcell4
                    .Text = "Amount"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 65
                End With
                With tabcell5
                    .Text = ""
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 15
                End With

                With tabcell6
                    .Text = "Finished material"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 155
                End With
                With tabcell7
                    .Text = "Qty"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 45
                End With
                With tabcell8
                    .Text = "Rate"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 50
                End With
                With tabcell9
                    .Text = "Amount"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 65
                End With
                With tabcell10
                    .Text = ""
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Right
                    .Width = 15
                End With
                With tabcell11
                    .Text = "Expense Name"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 115
                End With
                With tabcell12
                    .Text = "Amount"
                    .Font = fnb
                    .Color = Color.Black
                    .Align = HisabSys.eHoriAlign.Left
                    .Width = 60
                End With
                Dim tabRowPD0 As HisabSys.Reports.tDocuTbl = .GetNew
                With tabRowPD0
                    .Cols.Add(tabcell1)
                    .Cols.Add(tabcell2)
                    .Cols.Add(tabcell3)
                    .Cols.Add(tabcell4)
                    .Cols.Add(tabcell5)
                    .Cols.Add(tabcell6)
                    .Cols.Add(tabcell7)
                    .Cols.Add(tabcell8)
                    .Cols.Add(tabcell9)
                    .Cols.Add(tabcell10)
                    .Cols.Add(tabcell11)
                    .Cols.Add(tabcell12)

                    '' To draw Vertical Line
                    .Cols(0).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(1).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(2).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(3).CellBorder = HisabSys.eCellBorder.Bottom
                    ' The two 15-wide divider columns (indexes 4 and 9) get left, right and bottom
                    ' borders, which produce the vertical separators between the three blocks.
                    ' Every other heading cell gets only a bottom border.
                    .Cols(4).CellBorder = HisabSys.eCellBorder.Left Or HisabSys.eCellBorder.Right Or HisabSys.eCellBorder.Bottom
                    .Cols(5).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(6).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(7).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(8).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(9).CellBorder = HisabSys.eCellBorder.Left Or HisabSys.eCellBorder.Right Or HisabSys.eCellBorder.Bottom
                    .Cols(10).CellBorder = HisabSys.eCellBorder.Bottom
                    .Cols(11).CellBorder = HisabSys.eCellBorder.Bottom


                End With
                .ToTable(tabRowPD0)


                ' The same twelve cell objects are reused for every data row once the bold heading
                ' row has been emitted. Switching them to the regular 9-point font here makes all
                ' body lines non-bold.
                tabcell1.Font = fn
                tabcell2.Font = fn
                tabcell3.Font = fn
                tabcell4.Font = fn
                tabcell5.Font = fn
                tabcell6.Font = fn
                tabcell7.Font = fn
                tabcell8.Font = fn
                tabcell9.Font = fn

                tabcell10.Font = fn
                tabcell11.Font = fn
                tabcell12.Font = fn

                Dim cRMname As Object
                Dim cRMqty As Object
                Dim cRMrate As Object
                Dim cRMamt As Object

                Dim cFMmname As Object
                Dim cFMname As Object
                Dim cFMqty As Object
                Dim cFMrate As Object
                Dim cFMamt As Object


                Dim cExpNm As Object
                Dim cExpName As Object
                Dim cExpAmt As Object
                For n = 0 To n1 - 1
                    If bsConsumption.Count > n Then
                        ' Rows are read by position from the late-bound DataSource, which must
                        ' expose Rows with columns nm, totqty, billRate and NetAmt. Each value is
                        ' printed as its ToString text, with no numeric formatting applied.
                        cRMname = bsConsumption.DataSource.Rows(n).Item("nm").ToString
                        cRMqty = bsConsumption.DataSource.Rows(n).Item("totqty").ToString
                        cRMrate = bsConsumption.DataSource.Rows(n).Item("billRate").ToString
                        cRMamt = bsConsumption.DataSource.Rows(n).Item("NetAmt").ToString
                    Else
                        cRMname = ""
                        cRMqty = ""
                        cRMrate = ""
                        cRMamt = ""
                    End If
                    cFMmname = ""

                    ' The production source is read the same way, by position and with the same
                    ' four column names, filling the middle block.
                    If bsProduction.Count > n Then
                        cFMname = bsProduction.DataSource.Rows(n).Item("nm").ToString
                        cFMqty = bsProduction.DataSource.Rows(n).Item("totqty").ToString
                        cFMrate = bsProduction.DataSource.Rows(n).Item("billRate").ToString
                        cFMamt = bsProduction.DataSource.Rows(n).Item("NetAmt").ToString
                    Else
                        cFMname = ""
                        cFMqty = ""
                        cFMrate = ""
                        cFMamt = ""
                    End If
                    cExpNm = ""

                    If bsExpenses.Count > n Then
                        cExpName = bsExpenses.DataSource.Rows(n).Item("nm").ToString
                        ' The expense source supplies only nm and dr_amt, which are shown in the
                        ' last two columns.
                        cExpAmt = bsExpenses.DataSource.Rows(n).Item("dr_amt").ToString
                    Else
                        cExpName = ""
                        cExpAmt = ""
                    End If

                    ' A fresh row table is created for each line and holds the shared cells. Only
                    ' the text is set per line, so divider columns 4 and 9 keep the empty text
                    ' they were given during setup.
                    Dim tabRowPD1a As HisabSys.Reports.tDocuTbl = .GetNew 'calls for new table variable has been declared
                    With tabRowPD1a
                        .Cols.Add(tabcell1)
                        .Cols.Add(tabcell2)
                        .Cols.Add(tabcell3)
                        .Cols.Add(tabcell4)
                        .Cols.Add(tabcell5)
                        .Cols.Add(tabcell6)
                        .Cols.Add(tabcell7)
                        .Cols.Add(tabcell8)
                        .Cols.Add(tabcell9)
                        .Cols.Add(tabcell10)
                        .Cols.Add(tabcell11)
                        .Cols.Add(tabcell12)

                        ''Main data Binding can change  section name
                        .Cols(0).Text = cRMname
                        .Cols(1).Text = cRMqty
                        .Cols(2).Text = cRMrate
                        .Cols(3).Text = cRMamt
                        .Cols(5).Text = cFMname
                        .Cols(6).Text = cFMqty
                        .Cols(7).Text = cFMrate
                        .Cols(8).Text = cFMamt
                        .Cols(10).Text = cExpName
                        .Cols(11).Text = cExpAmt
                    End With
                    .ToTable(tabRowPD1a)
                Next



                ''********* Summary 1 *********

                Dim tabcell21 As HisabSys.Reports.tDocuTbl = .GetNew
                ' Five 150-wide centred cells, 750 in total, serve first as the captions row and
                ' then, after being refilled, as the values row.
                Dim tabcell22 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell23 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell24 As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabcell25 As HisabSys.Reports.tDocuTbl = .GetNew

                ''*********== Print Summary Gand Total =======*********
                ''************ Define Table Cell head**********

                With tabcell21
                    .Text = "Total Input Qualtity"
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150

                End With
                With tabcell22
                    .Text = "Total Input Value"
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150

                End With
                With tabcell23
                    .Text = "Total Output Qualtity"
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150

                End With
                With tabcell24
                    .Text = "Total Output Value"
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150

                End With
                With tabcell25
                    .Text = "Total Other Expense"
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150


                End With

                ''*****************************************
                ''[ Create a new row(sections)
                Dim TabSummaryCell As HisabSys.Reports.tDocuTbl = .GetNew
                With TabSummaryCell
                    .Cols.Add(tabcell21)
                    .Cols.Add(tabcell22)
                    .Cols.Add(tabcell23)
                    .Cols.Add(tabcell24)
                    .Cols.Add(tabcell25)

                End With
                ' The captions row goes out through ToSummary, so it belongs to the closing
                ' section rather than to the grid body.
                .ToSummary(TabSummaryCell)

                ' These totals are not computed from the BindingSources but queried from
                ' ItemLedgerForSalePurchaseGrid for this journalGUID, which passes through
                ' Strings.ToSave before being concatenated into the SQL text. The four ledger
                ' queries differ only in the dr_side filter (1 or 0) and the summed column (totqty
                ' or netAmt). Because they filter on a single journalGUID, the Group By yields at
                ' most one row.
                Dim TotInpQt As Decimal = HisabSys.DataMaster.oSQL.Run.GetValue("select sum(totqty) from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " Group By journalGUID")
                Dim TotInpAm As Decimal = HisabSys.DataMaster.oSQL.Run.GetValue("select sum(netAmt) from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " Group By journalGUID")

                Dim TotOutQt As Decimal = HisabSys.DataMaster.oSQL.Run.GetValue("select sum(totqty) from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " Group By journalGUID")
                Dim TotOutAm As Decimal = HisabSys.DataMaster.oSQL.Run.GetValue("select sum(netAmt) from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " Group By journalGUID")
                ' Other expenses are summed from the journal table by GroupJournalGUID, counting
                ' only rows with dr_side = 1 and excluding rows whose DrAccID is 56.
                Dim TotOutOthExp As Decimal = HisabSys.DataMaster.oSQL.Run.GetValue("select sum(amount) as TotalAmt from journal where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " Group By GroupJournalGUID")
                ' The caption cells are overwritten with the queried totals, each formatted to two
                ' decimals by FormatDec before being converted to text.
                With tabcell21
                    .Text = .FormatDec(TotOutQt, 2).ToString
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150

                End With
                With tabcell22
                    .Text = .FormatDec(TotOutAm, 2).ToString
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150

                End With
                With tabcell23
                    .Text = .FormatDec(TotInpQt, 2).ToString
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150

                End With
                With tabcell24
                    .Text = .FormatDec(TotInpAm, 2).ToString
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150
                End With
                With tabcell25
                    .Text = .FormatDec(TotOutOthExp, 2).ToString
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 150
                End With

                Dim TabSummaryCell2 As HisabSys.Reports.tDocuTbl = .GetNew
                With TabSummaryCell2
                    .Cols.Add(tabcell21)
                    .Cols.Add(tabcell22)
                    .Cols.Add(tabcell23)
                    .Cols.Add(tabcell24)
                    .Cols.Add(tabcell25)

                    ' All five value columns are flagged SkipAsNumber and given DecPlace 2,
                    ' consistent with the two-decimal text already placed in them.
                    .Cols(0).SkipAsNumber = True
                    .Cols(1).SkipAsNumber = True
                    .Cols(2).SkipAsNumber = True
                    .Cols(3).SkipAsNumber = True
                    .Cols(4).SkipAsNumber = True

                    .Cols(0).DecPlace = 2
                    .Cols(1).DecPlace = 2
                    .Cols(2).DecPlace = 2
                    .Cols(3).DecPlace = 2
                    .Cols(4).DecPlace = 2
                End With
                .ToSummary(TabSummaryCell2)

                '''' ************End Section********

                .ToBlankSummary()
                .ToBlankSummary()
                .ToBlankSummary()

                Dim tabRowSignature1A As HisabSys.Reports.tDocuTbl = .GetNew
                Dim tabRowSignature1B As HisabSys.Reports.tDocuTbl = .GetNew


                ' Two 400-wide centred captions, 800 in total, each give one signer a column of
                ' its own.
                With tabRowSignature1A
                    .Text = "Signature of Production Incharge"
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 400
                End With
                With tabRowSignature1B
                    .Text = "Signature of Entry Operator"
                    .Align = HisabSys.eHoriAlign.Center
                    .Width = 400
                End With

                Dim tabRowSignature1 As HisabSys.Reports.tDocuTbl = .GetNew
                With tabRowSignature1
                    .Cols.Add(tabRowSignature1A)
                    .Cols.Add(tabRowSignature1B)
                End With
                .ToSummary(tabRowSignature1)

                ' TableStop is called last, after the signature row, and ends the WinTable output
                ' that began when the table was constructed.
                .TableStop()
            End With
        End If

        ' eRet still holds eRepoStatus.NA at this point, because no step above assigns it.
        Return eRet


    End Function

End Class
End Namespace
