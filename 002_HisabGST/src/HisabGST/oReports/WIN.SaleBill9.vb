' Lays out one sale bill as a paged tax invoice on a HisabSys WinTable, taking scalar values from
' the Current rows of the three binding sources and totals from two direct SQL reads. Control runs
' straight through SaleBill9: gather values, build column objects, emit the header rows and
' register them to repeat, emit one line per item-ledger row, then emit summary and footer rows
' and close the table with TableStop. Column objects are shared across rows and their texts are
' reassigned between output calls, so the order of assignments and ToTable or ToSummary calls is
' the layout itself. The caller must position BsMaster, BsTran and BsItemLedger on the bill's rows
' first.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.ModuleSystem
Namespace HisabGST.oReports
Partial Public Class WIN

    ''' <summary>
    ''' journalID only filters the item totals query; the header values come from each source's
    ''' Current row. BsItemLedger is used without a null check, both for Current and for
    ''' DataSource.Rows in the item loop, so it must always be supplied with a DataTable-like
    ''' DataSource.
    ''' </summary>
    Public Function SaleBill9(ByVal journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource _
                                       , BsItemLedger As BindingSource) As eRepoStatus

        Dim ReportStatus As eRepoStatus = eRepoStatus.NA
        Dim Page As New Reports.tPgSettings
        With Page
            .SetPaper(.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With
        ' WT owns the whole report: every row and cell object below comes from WT.GetNew or
        ' GetClone and is handed back through ToTable, ToRepeat or ToSummary before TableStop ends
        ' it.
        Dim WT As New HisabSys.Reports.WinTable(Page, 0, HisabSys.Reports.WinTable.eWaitWindType.WaitThermo)
        With WT

            ' These defaults stand when BsMaster is Nothing or empty, so the header still prints,
            ' just with a blank memo number and date and a zero NET.
            Dim NET As Decimal = 0
            Dim InvoiceNo As String = ""
            Dim InvoiceDate As String = ""
            Dim Remark1 As String = ""
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    ' dr_amt and voucher_id are converted implicitly, so a DBNull in either
                    ' throws; journal_remarks goes through ToString, so a null there simply yields
                    ' an empty Remark1.
                    NET = BsMaster.Current("dr_amt")
                    InvoiceNo = BsMaster.Current("voucher_id")
                    ' The journal date is formatted through WT.Tools.DateAny before it reaches the
                    ' header text.
                    InvoiceDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    Remark1 = BsMaster.Current("journal_remarks").ToString()
                End If
            End If
            Dim OtherState As Boolean = False
            Dim GrossAmt As Decimal = 0
            Dim AddAMT As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim T1 As String = ""
            Dim T11 As String = ""
            Dim T12 As String = ""
            Dim AddDescription As String = "Add"
            Dim LessDesription As String = "Less"
            Dim Remarks As String = ""
            Dim AdjDescription As String = "Adjustment"
            Dim Gstin As String = ""
            Dim TotAdj As Decimal = 0
            Dim Totcount As Integer = 0
            Dim totMRP As Decimal = 0
            Dim totED As Decimal = 0
            Dim totFREE As Decimal = 0
            Dim totEDAmt As Decimal = 0
            Dim totFreeAmt As Decimal = 0
            Dim totAdd As Decimal = 0
            Dim totTAX As Decimal = 0
            Dim totAfterTax As Decimal = 0
            Dim totGross As Decimal = 0
            ' lastPostDate starts at Now() and lastDrAmt at 0; they change only when the
            ' last-payment query finds a row, and the footer tests lastDrAmt > 0 before printing
            ' either.
            Dim lastPostDate As Date = Now()
            Dim lastDrAmt As Decimal = 0
            Dim lastRemark As String = ""
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    ' Amount columns and T1/T11 are assigned without ToString or DBNull checks, so
                    ' the BsTran row must carry non-null values in all of them.
                    GrossAmt = BsTran.Current("GrossAmt")
                    AddAMT = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    TotAdj = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    T1 = BsTran.Current("T1")
                    T11 = BsTran.Current("T11")
                    ' The item-ledger source is read here only when BsTran has rows; Gstin and T12
                    ' use ToString, so nulls become empty, while OtherState must be a non-null
                    ' Boolean.
                    Gstin = BsItemLedger.Current("CrAcGSTN").ToString
                    OtherState = BsItemLedger.Current("OtherState")
                    T12 = BsItemLedger.Current("RegNo").ToString

                    ' A single aggregate over the bill's item lines: count of items, MRP value
                    ' scaled by ConversionRatio, net amount, billRate times qty, ED, free-goods
                    ' MRP value and tax. The left join keeps item lines whose ItemID has no
                    ' ItemsList match, leaving their ItemsList-sourced columns null.
                    Dim sql1 As String = "SELECT COUNT(ItemTran.ItemID) as totCount,SUM((mrpall*totqty)/ConversionRatio) as totMRP,SUM(NetAmt) as totAmount" _
                                     & ",SUM(billRate*qty) as totTrade" _
                                   & ",SUM(EDamt*qty) as totED" _
                                   & ",SUM(mrpall*freeqty) as totFree" _
                                   & ",SUM(TaxAmt) as totTax" _
                                   & " FROM itemtran left outer join ItemsList on ItemTran.ItemID=ItemsList.hID WHERE journalID = " & journalID.ToString()

                    ' An aggregate with no GROUP BY returns exactly one row, so this loop body
                    ' runs once; with no matching item lines that row holds totCount 0 and a
                    ' DBNull in every SUM.
                    Using myCommand As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(sql1)
                        If myCommand.HasRows Then
                            Do Until myCommand.Read = False
                                Totcount = myCommand("totCount")
                                ' Each SUM is guarded because SQL returns NULL, not zero, when no
                                ' rows match; totCount needs no guard since COUNT never yields
                                ' NULL.
                                totMRP = If(IsDBNull(myCommand("totMRP")), 0D, CDec(myCommand("totMRP")))
                                totGross = If(IsDBNull(myCommand("totAmount")), 0D, CDec(myCommand("totAmount")))
                                ' totAfterTax receives the totTrade sum, billRate times qty, not
                                ' the tax-inclusive total.
                                totAfterTax = If(IsDBNull(myCommand("totTrade")), 0D, CDec(myCommand("totTrade")))
                                totED = If(IsDBNull(myCommand("totED")), 0D, CDec(myCommand("totED")))
                                totFREE = If(IsDBNull(myCommand("totFree")), 0D, CDec(myCommand("totFree")))
                                totTAX = If(IsDBNull(myCommand("totTax")), 0D, CDec(myCommand("totTax")))
                            Loop
                        End If
                    End Using


                    totAdd = totEDAmt + totFreeAmt
                    ' Because "Add " and "Less " are always prepended, these lengths are never
                    ' zero and the fallbacks below only ever change AdjDescription; an empty
                    ' AddDescription column prints as "Add " with a trailing space.
                    AddDescription = "Add " & BsTran.Current("AddDescription").ToString.Trim()
                    LessDesription = "Less " & BsTran.Current("LessDescription").ToString.Trim()
                    AdjDescription = BsTran.Current("AdjDescription").ToString.Trim()
                    AddDescription = If(AddDescription.Length > 0, AddDescription, "Add")
                    LessDesription = If(LessDesription.Length > 0, LessDesription, "Less")
                    AdjDescription = If(AdjDescription.Length > 0, AdjDescription, "Adjustment")

                    ' RouteName is the fallback for the "Ref. by. Dr." header text when the master
                    ' remarks are empty; it is assigned implicitly, so a DBNull here throws.
                    Remarks = BsItemLedger.Current("RouteName")
                    ' Finds the newest Receive or Journal entry credited to this bill's account,
                    ' for the last-payment footer, when there is a master row.
                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    Using dT As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " And (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                        If dT.Rows.Count > 0 Then
                            ' The date string is converted back to Date with the current culture;
                            ' Val turns a non-numeric dr_amt into 0, which then suppresses the
                            ' last-payment footer.
                            lastPostDate = dT.Rows(0)("journal_dt").ToString()
                            lastDrAmt = Val(dT.Rows(0)("dr_amt").ToString())
                            lastRemark = dT.Rows(0)("journal_remarks").ToString()
                        End If
                    End Using
                    End If
                End If
            End If


            ' objFont1 is the base font for most cells; the title and the bold caption fonts below
            ' are derived from it with Font2Font.
            Dim objFont1 = New Font("Arial", 9, FontStyle.Regular)

            'HEADER
            Dim SS = .Font2Font(objFont1, 11)
            ' HEADER1 is a single centred 80-wide cell carrying the invoice title.
            Dim HEADER1 = .GetNew()
            With HEADER1
                .Text = "TAX INVOICE"
                .Font = SS
                .Color = Color.Black
                .Width = 80
                .Align = eHoriAlign.Center
            End With
            ' The ten columns placed in TBC below are 40+225+40+60+129+40+65+70+100+1, 770 wide in
            ' total; the same COL objects are reused as the cells of every item line.
            Dim COL1 = .GetNew()
            Dim COL2 = .GetNew()
            Dim COL3 = .GetNew()
            Dim COL4 = .GetNew()
            Dim COL5 = .GetNew()
            Dim COL6 = .GetNew()
            Dim COL7 = .GetNew()
            Dim COL8 = .GetNew()
            Dim COL9 = .GetNew()
            Dim COL10 = .GetNew()
            Dim COL11 = .GetNew()
            Dim COL12 = .GetNew()
            With COL1
                .Text = "Qty."
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 40

            End With
            With COL2
                ' The two leading spaces match the "  " prefix the item loop puts before every
                ' description.
                .Text = "  Description"
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.Black
                .Width = 225
            End With
            With COL3
                .Text = "HSN"
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 40
            End With
            With COL4
                .Text = "MFG"
                .Font = objFont1
                .Color = Color.Black
                .Width = 60
            End With
            With COL5
                .Text = "Batch"
                .Font = objFont1
                .Color = Color.Black
                .Width = 129
            End With
            With COL6
                .Text = "Exp"
                .Font = objFont1
                .Width = 40
            End With
            With COL7
                .Text = "MRP"
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 65
            End With
            With COL8
                .Text = "Rate"
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 70
            End With
            With COL9
                .Text = "Amount"
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 100
            End With
            With COL10
                .Text = ""
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                ' COL10 is only 1 wide yet receives each line's remarks text in the item loop.
                .Width = 1
            End With
            ' TBC is the column template; its only use is as the source that FLDRW1 is cloned
            ' from.
            Dim TBC = .GetNew()
            With TBC
                .Cols.Add(COL1)
                .Cols.Add(COL2)
                .Cols.Add(COL3)
                .Cols.Add(COL4)
                .Cols.Add(COL5)
                .Cols.Add(COL6)
                .Cols.Add(COL7)
                .Cols.Add(COL8)
                .Cols.Add(COL9)
                .Cols.Add(COL10)
            End With

            ' Header rows two to five each pair a 400-wide company cell on the left with a
            ' 100-wide customer or memo cell on the right.
            Dim HEADER2 = .GetNew()
            Dim HEADER3 = .GetNew()
            Dim HEADER4 = .GetNew()
            Dim HEADER5 = .GetNew()
            Dim COLL1 = .GetNew()
            Dim COLL3 = .GetNew()
            Dim COLL4 = .GetNew()
            Dim COLL5 = .GetNew()
            Dim COLL6 = .GetNew()
            Dim COLL7 = .GetNew()
            Dim COLL8 = .GetNew()
            Dim COLL9 = .GetNew()

            With COLL1
                .Text = BusinessData.Options.Company.Name
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With COLL3
                ' For voucher 1045 this reads "Memo No. 1045  Memo Date : " followed by the
                ' DateAny-formatted journal date.
                .Text = "Memo No. " & InvoiceNo & "  Memo Date : " & InvoiceDate
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With HEADER2
                .Cols.Add(COLL1)
                .Cols.Add(COLL3)
            End With
            With COLL4
                .Text = BusinessData.Options.Company.Address1
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With COLL5
                ' T1 is trimmed before comparing, so " Cash " prints just "Cash"; any other value,
                ' empty included, gets the "Patient : " prefix.
                If Trim(T1) <> "Cash" Then
                    .Text = "Patient : " & T1.Trim
                Else
                    .Text = "Cash"
                End If
                .Font = New Font("Arial", 9, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With HEADER3
                .Cols.Add(COLL4)
                .Cols.Add(COLL5)
            End With

            With COLL6
                .Text = BusinessData.Options.Company.Address2
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With COLL7
                ' The length test uses untrimmed T11, so a value of only spaces still prints
                ' "Address : " with nothing after it.
                If Len(T11) > 0 Then
                    .Text = "Address : " & T11.Trim
                Else
                    .Text = ""
                End If
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With HEADER4
                .Cols.Add(COLL6)
                .Cols.Add(COLL7)
            End With

            With COLL8
                .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With COLL9
                ' Remark1 from the master row takes precedence; only when it is empty does the
                ' route name from the item ledger follow the doctor prefix.
                If Len(Remark1) > 0 Then
                    .Text = "Ref. by. Dr. " & Remark1
                Else
                    .Text = "Ref. by. Dr. " & Remarks
                End If
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With HEADER5
                .Cols.Add(COLL8)
                .Cols.Add(COLL9)
            End With

            ' Header rows go out in a fixed order: title, then rows two to five, and the caption
            ' row after them.
            .ToTable(HEADER1)
            .ToTable(HEADER2)
            .ToTable(HEADER3)
            .ToTable(HEADER4)
            .ToTable(HEADER5)

            ' FLDRW1 is the column-caption row: cloned from TBC, then every one of its ten cells
            ' gets the bold font and top-and-bottom borders.
            Dim FLDRW1 = .GetClone(TBC)
            Dim ff = .Font2Font(objFont1, FontStyle.Bold)
            With FLDRW1
                .Cols(0).Font = ff
                .Cols(1).Font = ff
                .Cols(2).Font = ff
                .Cols(3).Font = ff
                .Cols(4).Font = ff
                .Cols(5).Font = ff
                .Cols(6).Font = ff
                .Cols(7).Font = ff
                .Cols(8).Font = ff
                .Cols(9).Font = ff
            End With
            With FLDRW1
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
            End With
            .ToTable(FLDRW1)


            ' The same header and caption row objects already placed with ToTable are registered
            ' with ToRepeat as well.
            .ToRepeat(HEADER1)
            .ToRepeat(HEADER2)
            .ToRepeat(HEADER3)
            .ToRepeat(HEADER4)
            .ToRepeat(HEADER5)
            .ToRepeat(FLDRW1)

            ' One printed line per row of the item ledger's DataSource, accessed late-bound
            ' through Rows, in the table's own row order.
            For Each ROW As DataRow In BsItemLedger.DataSource.Rows
                ' Quantity is formatted with one decimal here, while its cell's DecPlace is set to
                ' 0 below.
                Dim Col11Text As String = .FormatDec(ROW("qty"), 1)
                Dim col22 As String = ""
                ' The name plus drug type is cut to 32 characters as a whole, so a long name loses
                ' the suffix: "Amoxicillin 500" with "CAP" stays "Amoxicillin 500 (CAP)", but a
                ' 30-character name keeps only " (" of it.
                If ROW("DrugType").ToString.Trim <> "" Then
                    col22 = "  " & Left(ROW("nm").ToString.Trim() & " (" & ROW("DrugType").ToString.Trim & ")", 32)
                Else
                    col22 = "  " & Left(ROW("nm").ToString.Trim, 32)
                End If

                Dim col33 As String = ""
                If ROW("hsn").ToString.Trim = "" Then
                    col33 = ""
                Else
                    ' Only the first four HSN characters print, so "30049099" appears as "3004".
                    col33 = Left(ROW("hsn").ToString.Trim, 4)
                End If
                ' MFG is cut to four characters by its untrimmed length, so leading spaces count
                ' against the limit.
                Dim col44 As String = If(Len(ROW("MFG").ToString()) > 4, ROW("MFG").ToString().Substring(0, 4), ROW("MFG").ToString())
                Dim col55 As String = ROW("mybatch").ToString.Trim
                ' A DBNull expiry gives an empty string from ToString and prints blank; otherwise
                ' the date shows as two-digit month and year.
                Dim col66 As String = If(ROW("expdt").ToString <> "", CDate(ROW("expdt")).ToString("MM/yy"), "")
                Dim col77 As String = .FormatDec(ROW("mrpall"), 2)
                ' Rate is net amount over paid plus free quantity: NetAmt 120 with qty 10 and
                ' freeqty 2 gives 10.00; the If() evaluates the division only when both tests
                ' pass, so a zero divisor prints "0".
                Dim col88 As String = If(ROW("NetAmt") > 0 And (ROW("qty") + ROW("freeqty")) > 0, .Tools.FormatDec(ROW("NetAmt") / (ROW("qty") + ROW("freeqty")), 2), "0")
                Dim col99 As String = .FormatDec(ROW("NetAmt"), 2)
                Dim col155 As String = ROW("remarks").ToString().Trim
                Dim Col101 As String = ""

                ' COL2 and COL7 are shared across lines, so both branches reassign their fonts;
                ' skipping the reset would let one remarked line's underline carry into the lines
                ' after it.
                If Len(col155) > 0 Then
                    COL2.Font = New Font("Arial", 8, FontStyle.Underline)
                    COL7.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    COL2.Font = New Font("Arial", 8, FontStyle.Regular)
                    COL7.Font = New Font("Arial", 9, FontStyle.Regular)
                End If
                If Len(Col101) > 0 Then
                    col22 = "  " & Left(ROW("nm").ToString(), 23) & "(" & Left(ROW("DrugType").ToString(), 2) & ")"
                    COL2.Font = New Font("Arial", 8, FontStyle.Bold)
                End If

                ' COL9 and COL10 are put back to the base font on every pass.
                COL9.Font = objFont1
                COL10.Font = objFont1
                ' Each line gets a fresh row object, but it is filled with the same ten column
                ' objects every time.
                Dim CORLN1 = .GetNew()

                With CORLN1
                    .Cols.Add(COL1)
                    .Cols.Add(COL2)
                    .Cols.Add(COL3)
                    .Cols.Add(COL4)
                    .Cols.Add(COL5)
                    .Cols.Add(COL6)
                    .Cols.Add(COL7)
                    .Cols.Add(COL8)
                    .Cols.Add(COL9)
                    .Cols.Add(COL10)
                End With
                ' HSN, MFG and batch cells are flagged SkipAsNumber, while quantity, amount and
                ' remarks cells get DecPlace values; description and MRP are underlined whenever
                ' the line has remarks.
                With CORLN1
                    .Cols(0).Text = Col11Text
                    .Cols(0).DecPlace = 0
                    .Cols(1).Text = col22
                    If Len(col155) > 0 Then
                        .Cols(1).Underline = True
                    Else
                        .Cols(1).Underline = False
                    End If
                    .Cols(2).Text = col33
                    .Cols(2).SkipAsNumber = True
                    .Cols(3).Text = col44
                    .Cols(3).SkipAsNumber = True
                    .Cols(4).Text = col55
                    .Cols(4).SkipAsNumber = True
                    .Cols(5).Text = col66
                    If Len(col155) > 0 Then
                        .Cols(6).Underline = True
                    Else
                        .Cols(6).Underline = False
                    End If
                    .Cols(6).Text = col77
                    .Cols(7).Text = col88
                    .Cols(8).Text = col99
                    .Cols(8).DecPlace = 2
                    .Cols(9).Text = col155
                    .Cols(9).DecPlace = 2
                End With
                .ToTable(CORLN1)
            Next


            ' The summary grid is 90×6+160+80, 780 wide; the label cell COLN7 and value cell COLN8
            ' sit at the right.
            Dim COLN1 = .GetNew()
            Dim COLN2 = .GetNew()
            Dim COLN3 = .GetNew()
            Dim COLN4 = .GetNew()
            Dim COLN5 = .GetNew()
            Dim COLN6 = .GetNew()
            Dim COLN7 = .GetNew()
            Dim COLN8 = .GetNew()
            With COLN1
                .Text = "Tot Items"
                .Align = eHoriAlign.Right
                .Width = 90
                .SkipAsNumber = True
            End With
            With COLN2

                .Text = "Taxable Amt"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With COLN3
                .Text = "Tot ED"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With COLN4
                .Text = "Tot Free"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With COLN5
                .Text = "Tot GST"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With COLN6
                .Text = ""
                .Width = 90
            End With
            With COLN7
                .Text = "Gross Total"
                .Align = eHoriAlign.Right
                .Width = 160
            End With
            With COLN8
                ' Inside With COLN8 a bare dot would bind to the cell, so WT is named explicitly;
                ' this text is replaced with totGross before MainROW1 is emitted.
                .Text = WT.FormatDec(totAfterTax, 2)
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 80
            End With

            Dim MainROW1 = .GetNew()
            With MainROW1
                .Cols.Add(COLN1)
                .Cols.Add(COLN2)
                .Cols.Add(COLN3)
                .Cols.Add(COLN4)
                .Cols.Add(COLN5)
                .Cols.Add(COLN6)
                .Cols.Add(COLN7)
                .Cols.Add(COLN8)
            End With
            With MainROW1
                .Cols(0).CellBorder = eCellBorder.Top
                .Cols(1).CellBorder = eCellBorder.Top
                .Cols(2).CellBorder = eCellBorder.Top
                .Cols(3).CellBorder = eCellBorder.Top
                .Cols(4).CellBorder = eCellBorder.Top
                .Cols(5).CellBorder = eCellBorder.Top
                .Cols(6).CellBorder = eCellBorder.Top
                .Cols(7).CellBorder = eCellBorder.Top
            End With


            ' Summary rows are produced by setting the COLN texts and then calling ToSummary; the
            ' texts are changed again before the next call, so each assignment must stay ahead of
            ' its ToSummary.
            COLN1.Text = "Tot Items"
            COLN2.Text = " "
            COLN3.Text = " "
            COLN4.Text = " "
            COLN5.Text = " "
            ' Here the enclosing With is WT, so GetCasing is WT's; the value shown is totGross,
            ' the summed NetAmt of the item lines.
            COLN7.Text = .GetCasing("Gross Total")
            COLN8.Text = WT.FormatDec(totGross, 2)
            .ToSummary(MainROW1)

            Dim MainROW2 = .GetNew()
            With MainROW2
                .Cols.Add(COLN1)
                .Cols.Add(COLN2)
                .Cols.Add(COLN3)
                .Cols.Add(COLN4)
                .Cols.Add(COLN5)
                .Cols.Add(COLN6)
                .Cols.Add(COLN7)
                .Cols.Add(COLN8)
            End With
            With MainROW2
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With

            ' The second row reuses the same eight cells: a bill with 7 item lines prints "7"
            ' under Tot Items and the Add description with AddAMT at the right.
            COLN1.Text = .FormatDec(Totcount, 0)
            COLN2.Text = ""
            COLN3.Text = ""
            COLN4.Text = ""
            COLN5.Text = ""
            COLN7.Text = .GetCasing(AddDescription)
            COLN8.Text = .FormatDec(AddAMT, 2)
            .ToSummary(MainROW2)



            ' The second summary grid is 90×4+340+80, 780 wide, matching the first; MainROW34 is
            ' the one row that uses these cells, and the MainROW3 object is created here too.
            Dim COLN9 = .GetNew()
            Dim COLN10 = .GetNew()
            Dim COLN11 = .GetNew()
            Dim COLN12 = .GetNew()
            Dim COLN13 = .GetNew()
            Dim COLN85 = .GetNew()
            Dim MainROW3 = .GetNew()
            With COLN9
                .Text = ""
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With COLN10
                .Text = ""
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With COLN11
                .Text = ""
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With COLN12
                .Text = ""
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With COLN13
                ' Inside With COLN13 the leading dot binds to COLN13, so this GetCasing call, like
                ' FormatDec inside With COLN85, is the cell's own member rather than WT's.
                .Text = .GetCasing(LessDesription)

                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 340
            End With
            With COLN85
                .Text = .FormatDec(LessAmt, 2)
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 80
            End With

            Dim MainROW34 = .GetNew()
            With MainROW34
                .Cols.Add(COLN9)
                .Cols.Add(COLN10)
                .Cols.Add(COLN11)
                .Cols.Add(COLN12)
                .Cols.Add(COLN13)
                .Cols.Add(COLN85)
            End With
            ' The first output of MainROW34 is the Less row: blank left cells, the Less
            ' description and LessAmt.
            .ToSummary(MainROW34)

            COLN9.Text = "Printed at"
            COLN10.Text = TimeOfDay.ToShortTimeString
            Dim translineDIS As Decimal = Decimal.Zero
            ' Discount is MRP value minus the bill's GrossAmt: totMRP 1250 against GrossAmt 1100
            ' prints 150.00 in a 12-point bold font; a difference of 1 or less, or a negative one,
            ' leaves both cells blank.
            translineDIS = totMRP - GrossAmt
            If translineDIS > 1 Then

                COLN11.Text = "Discount"
                COLN11.Bold = True
                COLN12.Text = .FormatDec(totMRP - GrossAmt, 2)
                COLN12.Bold = True
                COLN12.Font = New Font("Arial", 12, FontStyle.Bold)
            Else
                COLN11.Text = ""
                COLN12.Text = ""

            End If

            ' The second output of MainROW34 carries the print time, the optional discount and the
            ' round-off amount.
            COLN13.Text = "Round Off"
            COLN85.Text = .FormatDec(RoundOffAmt, 2)
            .ToSummary(MainROW34)

            COLN9.Text = ""
            COLN10.Text = ""
            COLN11.Text = ""
            COLN12.Text = ""
            ' The third output blanks the left cells and shows GrossAmt as the NETT figure; the
            ' Bold flag set on COLN85 stays on the cell for any later use.
            COLN13.Text = "NETT (Round)"
            COLN85.Text = .FormatDec(GrossAmt, 2)
            COLN85.Bold = True
            .ToSummary(MainROW34)


            Dim COLN14 = .GetNew()
            Dim COLN15 = .GetNew()
            Dim COLN16 = .GetNew()

            With COLN14
                ' Inside With COLN14 this is COLN14's NumSpell, applied to GrossAmt after Val
                ' converts it to Double.
                .Text = .NumSpell(Val(GrossAmt))
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 455
            End With

            With COLN15
                .Text = ""
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With
            ' COLN16 gets no width, unlike the other cells of this row.
            With COLN16
                .Text = ""
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Right
            End With

            Dim MainROW20 = .GetNew()
            With MainROW20
                .Cols.Add(COLN14)
                .Cols.Add(COLN15)
                .Cols.Add(COLN16)
            End With
            .ToSummary(MainROW20)

            Dim COLN17 = .GetNew()
            Dim COLN18 = .GetNew()
            Dim COLN19 = .GetNew()

            With COLN17
                ' The footer picks the first that applies: the billRemarks option text when
                ' non-empty, else the last payment found by the journal query with its amount,
                ' dd-MM-yyyy date and remarks when lastDrAmt > 0, else the fixed label alone.
                .Text = If(Len(ModuleMain1.oOPTION1.billRemarks) > 0, "[Powered by Soldalix] :: " & ModuleMain1.oOPTION1.billRemarks, If(lastDrAmt > 0, "Powered by Soldalix :: Last payment received " & COLN17.RsSymbol.ToString & " " & lastDrAmt.ToString & "  Date: " & lastPostDate.ToString("dd-MM-yyyy") & " " & lastRemark, "[Powered by Soldalix]"))
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 455
            End With

            With COLN18
                .Text = "E. & O. E."
                .Font = objFont1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With
            With COLN19
                ' Five trailing spaces keep the right-aligned signature text off the right edge of
                ' the cell.
                .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Right
            End With

            Dim MainROW22 = .GetNew()
            With MainROW22
                .Cols.Add(COLN17)
                .Cols.Add(COLN18)
                .Cols.Add(COLN19)
            End With
            .ToSummary(MainROW22)
            ' TableStop closes the table after the last summary row; nothing is added to WT after
            ' it.
            .TableStop()
        End With
        ' ReportStatus is not reassigned after its declaration, so this returns eRepoStatus.NA.
        Return ReportStatus
    End Function

End Class
End Namespace
