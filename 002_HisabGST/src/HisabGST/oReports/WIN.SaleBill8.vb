' Builds a printed approval-slip memo for one sales journal entry with the reporting library's
' WinTable: page settings first, then heading blocks, one table row per item line, then a stack of
' summary rows, and last TableStop. Heading values come from the current rows of BsMaster (memo
' number, date, amount, narration), BsTran (charges, round-off and the T1/T11 texts) and
' BsItemLedger (party GSTN, registration number, route, state flag). Item totals, discounts and
' the account balance are queried from the database by journalID or account ID. Item rows come
' from the table behind BsItemLedger. Many tDocuTbl cells are set up once and relabelled between
' ToSummary calls, so the order of assignments and calls decides what each summary line shows.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.Reports
Imports HisabSys.DataMaster

Namespace HisabGST.oReports
    Partial Public Class WIN
#Region "Sales"

        ''' <summary>
        ''' BsMaster and BsTran are checked for Nothing and for rows before they are read.
        ''' BsItemLedger is read without a check, so it must have a current row and a DataTable
        ''' behind it. With PrintBalanceOnBill on, BsMaster also needs a current row for the balance
        ''' lookup near the end.
        ''' </summary>
        Public Function SaleBill8(journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
            ' No line below assigns ret again, so the function returns the value set here.
            Dim ret As eRepoStatus = eRepoStatus.NA
            ' Page settings are built before the WinTable is created because the constructor takes
            ' them. Automatic page numbers are on, with "Page :" as the prefix, and the first page
            ' is skipped.
            Dim setp As New tPgSettings()
            With setp
                .SetPaper(.Papers.HisabBill)
                .SetMargins(5, 10, 45, 30)
                .AutoPgNo.SwithOn = True
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20
                .ClosePreviewAfterPrint = True
            End With

            ' Every document block below comes from this object through GetNew or GetClone. It is
            ' also the target of the ToTable, ToRepeat and ToSummary calls.
            Dim oT As New WinTable(setp, 0, WinTable.eWaitWindType.WaitWind) 'Library Class 
            With oT
                ' nettamt takes the master dr_amt. It is printed later under the "Taxable Amt"
                ' label, not as the nett figure.
                Dim nettamt As Decimal = 0

                ' These keep their empty defaults when BsMaster is Nothing or empty, so the memo
                ' number and date lines still print, only with blank values.
                Dim billNO As String = ""
                Dim billDt As String = ""
                Dim NARR As String = ""
                If Not BsMaster Is Nothing Then
                    If BsMaster.Count > 0 Then
                        nettamt = BsMaster.Current("dr_amt") 'Nett Amount
                        billNO = BsMaster.Current("voucher_id") 'Bill Number
                        billDt = .Tools.DateAny(BsMaster.Current("journal_dt")) 'Bill Date
                        NARR = BsMaster.Current("journal_remarks")
                    End If
                End If
                ' OTherState picks the tax labels and the split in the summary. When False, the
                ' total GST is split into equal CGST and SGST halves. When True, it all shows as
                ' IGST.
                Dim OTherState As Boolean = False

                Dim GrossAmt, AddAmt, LessAmt, AdjAmt, roundoAmt As Decimal
                GrossAmt = 0
                AddAmt = 0 : LessAmt = 0 : AdjAmt = 0 : roundoAmt = 0
                Dim T1, T11, DlNo As String
                T1 = "" : T11 = "" : DlNo = ""

                ' These defaults are overwritten only when BsTran has a row. The same holds for
                ' the amounts and texts above.
                Dim aDD As String = "Add"
                Dim LESS As String = "Less"
                Dim LEDGERROUT As String = ""
                Dim Adj As String = "Adjustment"
                Dim CrAcGSTN As String = ""
                Dim totCount As Integer = 0
                Dim totMRP As Decimal = 0
                Dim totED As Decimal = 0
                Dim totFree As Decimal = 0
                Dim totAmount As Decimal = 0
                Dim totTrade As Decimal = 0
                ' idis and Tdis are the item-level and trade discount totals queried below.
                ' totDiscount is their sum.
                Dim idis, Tdis, totDiscount As Decimal
                Dim totTax As Decimal
                idis = 0 : Tdis = 0 : totDiscount = 0 : totTax = 0
                Dim mycontact As String = ""
                Dim myState As String = ""
                ' The last Receive/Journal date, amount and remarks start from the current time
                ' and zero. They are replaced only when the lookup below finds a row.
                Dim lastBillDt As Date = Now
                Dim lastAmount As Decimal = 0
                Dim lastRemer As String = ""

                ' CrAcGSTN's trimmed length later chooses between a GSTN label, a PAN label and
                ' N/A. OtherState is converted straight to Boolean, so the column must hold a
                ' value that converts to Boolean.
                CrAcGSTN = BsItemLedger.Current("CrAcGSTN").ToString
                OTherState = BsItemLedger.Current("OtherState")


                ' The registration number is printed after "DL :" on the party line, whatever the
                ' GSTN case.
                DlNo = BsItemLedger.Current("RegNo").ToString
                If Not BsTran Is Nothing Then
                    If BsTran.Count > 0 Then
                        ' All charge and round-off amounts come from the current BsTran row, and
                        ' GrossAmt is the figure printed as "NETT (Round)" and spelled out in
                        ' words. These reads sit inside the BsTran guard, so with no transaction
                        ' row they all stay 0.
                        GrossAmt = BsTran.Current("GrossAmt")
                        AddAmt = BsTran.Current("AddAmt")
                        LessAmt = BsTran.Current("LessAmt")
                        AdjAmt = BsTran.Current("AdjAmt")
                        roundoAmt = BsTran.Current("RoundOffAmt")
                        ' T1 fills the bold party line and T11 the text beside it, which has the
                        ' route appended.
                        T1 = BsTran.Current("T1")
                        T11 = BsTran.Current("T11")

                        ' This aggregate returns one row for the whole memo. COUNT gives 0 when
                        ' there are no rows, and each SUM is wrapped in ISNULL so it gives 0
                        ' in place of NULL.
                        Dim sql As String = "SELECT COUNT(ItemID) as totCount,ISNULL(SUM(mrpall*totqty),0) as totMRP," _
                            & "ISNULL(SUM(NetAmt),0) as totAmount,ISNULL(SUM(billRate*qty),0) as totTrade,ISNULL(SUM(EDamt*qty),0) as totED," _
                            & "ISNULL(SUM(mrpall*freeqty),0) as totFree,ISNULL(SUM(TaxAmt),0) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                        ' The reader loop runs at most once in practice, because the aggregate
                        ' query yields one row. Each field is copied into its matching total.
                        Using dr As SqlClient.SqlDataReader = HisabSys.DataMaster.oSQL.Run.Reader(sql, eConnString.BussinessOrData)
                            If dr.HasRows Then
                                Do While dr.Read
                                    totCount = dr("totCount")
                                    totMRP = dr("totMRP")
                                    totAmount = dr("totAmount")
                                    totTrade = dr("totTrade")
                                    totED = dr("totED")
                                    totFree = dr("totFree")
                                    totTax = dr("totTax")
                                Loop
                            End If
                        End Using
                        ' Each line's discount is taken on billRate less EDamt. For example,
                        ' idiscPercent 5, billRate 100, EDamt 10 and qty 2 give 5 × 90 × 2 × 0.01
                        ' = 9.
                        idis = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                        ' Same base as the item discount, but with TradeDiscPercent. For example,
                        ' 2% on (100 − 10) × 2 gives 3.6.
                        Tdis = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                        totDiscount = idis + Tdis
                        ' The description is appended after the fixed word, so a blank
                        ' AddDescription or LessDescription leaves "Add " or "Less " with a
                        ' trailing space.
                        aDD = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        LESS = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        Adj = BsTran.Current("AdjDescription").ToString.Trim

                        ' Because of the prefix word, aDD and LESS are never empty at this point.
                        ' Only Adj, taken raw from AdjDescription, can be empty and fall back to
                        ' "Adjustment".
                        aDD = IIf(aDD.Length > 0, aDD, "Add")
                        LESS = IIf(LESS.Length > 0, LESS, "Less")
                        Adj = IIf(Adj.Length > 0, Adj, "Adjustment")

                        'ItemLedger Tab
                        LEDGERROUT = BsItemLedger.Current("RouteName")
                        ' This reads the latest Receive or Journal entry for the customer account, when
                        ' there is a master row.
                        If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                        ' Only the first row of the result is read, and the newest journal_dt
                        ' comes first because of the descending order.
                        Using dt As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where " _
                                                          & "CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dt.Rows.Count > 0 Then
                                ' journal_dt is turned into a string and then assigned to a Date,
                                ' so it depends on the string converting back under the current
                                ' culture.
                                lastBillDt = dt.Rows(0)("journal_dt").ToString
                                lastAmount = Val(dt.Rows(0)("dr_amt").ToString)
                                lastRemer = dt.Rows(0)("journal_remarks").ToString
                            End If
                        End Using
                        End If
                    End If
                End If
                ' FontNor1 is the regular 9-point font shared by most cells. Cells that need a
                ' different style get their own Font object.
                Dim FontNor1 As New Font("Arial", 9, FontStyle.Regular)
                Dim fntHead As Font = .Font2Font(FontNor1, 11)
                ' dt1 is the title block "APPROVAL SLIP". It is 80 units wide, right-aligned and
                ' bold, and is the first block written and repeated.
                Dim dt1 As tDocuTbl = .GetNew

                'Line1 
                With dt1
                    .Text = "APPROVAL SLIP"
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                    .Color = Color.Black
                    .Width = 80
                    .Align = eHoriAlign.Right
                End With

                ' These cells are the item-table columns. The same objects make up both the
                ' heading and every item row, so font and text changes made to them in the loop
                ' come before each row is built.
                Dim dc1 As tDocuTbl = .GetNew
                Dim dc2 As tDocuTbl = .GetNew
                Dim dc3 As tDocuTbl = .GetNew
                Dim dc31 As tDocuTbl = .GetNew
                Dim dc32 As tDocuTbl = .GetNew
                Dim dcExp As tDocuTbl = .GetNew
                Dim dc4 As tDocuTbl = .GetNew
                Dim ed As tDocuTbl = .GetNew
                Dim dc5 As tDocuTbl = .GetNew
                Dim ho As tDocuTbl = .GetNew
                Dim mrp As tDocuTbl = .GetNew
                Dim Rate As tDocuTbl = .GetNew
                Dim dis As tDocuTbl = .GetNew
                Dim vat As tDocuTbl = .GetNew
                Dim dc6 As tDocuTbl = .GetNew

                ' The printed column order is set by the Cols.Add sequence in oHead, not by the
                ' order of these With blocks.
                With dc1
                    .Text = "Qty."
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 45
                End With
                With dc2
                    .Text = "Fr."
                    .Font = FontNor1
                    .Align = eHoriAlign.Center
                    .Color = Color.Black
                    .Width = 35
                End With
                ' The description column is the widest at 190 and uses an 8-point font. The loop
                ' swaps this font between regular, underline and bold.
                With dc3
                    .Text = "  Description"
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .Color = Color.Black
                    .Width = 190
                End With
                With dc31
                    .Text = "Qty."
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 45
                End With
                With dc32
                    .Text = "Fr."
                    .Font = FontNor1
                    .Align = eHoriAlign.Center
                    .Color = Color.Black
                    .Width = 35
                End With

                ' This second set-up of dc31 and dc32 replaces the first. Their headings become
                ' "MFG" and "Batch", and the widths 45 and 85. dc31 keeps the Center alignment
                ' from the first block, but dc32 had none set.
                With dc31
                    .Text = "MFG"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Width = 45
                End With
                With dc32
                    .Text = "Batch"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Width = 85
                End With
                ' The Exp column sets no colour or alignment, so it uses whatever defaults the
                ' library gives a new cell.
                With dcExp
                    .Text = "Exp"
                    .Font = FontNor1
                    .Width = 40
                End With
                With dc4
                    .Text = "HSN"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 45
                End With
                ' The variable named ed holds the MRP column. In the same way, mrp holds GST, Rate
                ' holds Nett and dis holds Amount, so go by the Text values when you change them.
                With ed
                    .Text = "MRP"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 55
                End With
                With dc5
                    .Text = "Rate"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 55
                End With
                With ho
                    .Text = "Dis"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 35
                End With
                With mrp
                    .Text = "GST"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 35
                End With
                With Rate
                    .Text = "Nett"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 55
                End With
                With dis
                    .Text = "Amount"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 75
                End With
                ' vat and dc6 are not added to the heading or to item rows. dc6 is reused later as
                ' a blank 90-wide spacer in the summary rows.
                With vat
                    .Text = "Rem"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 5
                End With
                With dc6
                    .Text = "H1"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 1
                End With
                'Title  Heading
                Dim oHead As tDocuTbl = .GetNew

                ' There are 13 columns here, at indexes 0 to 12. The bold and grid loops on dtHead
                ' and the item-row index writes depend on this exact order and count. The widths
                ' add up to 45+35+190+45+85+40+45+55+55+35+35+55+75 = 795.
                With oHead
                    .Cols.Add(dc1)
                    .Cols.Add(dc2)
                    .Cols.Add(dc3)
                    .Cols.Add(dc31)
                    .Cols.Add(dc32)
                    .Cols.Add(dcExp)
                    .Cols.Add(dc4)
                    .Cols.Add(ed)
                    .Cols.Add(dc5)
                    .Cols.Add(ho)
                    .Cols.Add(mrp)
                    .Cols.Add(Rate)
                    .Cols.Add(dis)
                End With


                'line 2
                Dim dt2 As tDocuTbl = .GetNew
                ' dt5 holds the T1/T11 line and dt8a the GSTN/contact line. dt8 gets no columns or
                ' text here but is still passed to ToRepeat.
                Dim dt5 As tDocuTbl = .GetNew
                Dim dt8a As tDocuTbl = .GetNew
                Dim dt8 As tDocuTbl = .GetNew
                Dim dt3 As tDocuTbl = .GetNew
                Dim dt4 As tDocuTbl = .GetNew
                Dim dt6 As tDocuTbl = .GetNew
                Dim dt7 As tDocuTbl = .GetNew
                Dim det23 As tDocuTbl = .GetNew
                Dim det231 As tDocuTbl = .GetNew
                Dim dt9 As tDocuTbl = .GetNew
                Dim dt10 As tDocuTbl = .GetNew


                ' Each header line is a container block whose Cols are two text cells. The left
                ' cell is 400 wide and the right cell is 100 wide.
                With dt3
                    .Text = "Memo No. " & billNO
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With dt4
                    .Text = "  Memo Date : " & billDt
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With dt2
                    .Cols.Add(dt3)
                    .Cols.Add(dt4)
                End With

                With dt6
                    .Text = T1
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With
                With dt7
                    ' T11 and the route read from BsItemLedger share one cell, for example
                    ' "T11text [Route : North]".
                    .Text = T11 & " [Route : " & LEDGERROUT & "]"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With dt5
                    .Cols.Add(dt6)
                    .Cols.Add(dt7)
                End With

                ''line3  GSTN START====
                With det23
                    ' The length test uses the trimmed value, but the printed text uses CrAcGSTN
                    ' as it was read. A 15-character value prints as GSTN and a 10-character value
                    ' as PAN. Any other length, including empty, prints "GSTN : N/A".
                    If Len(CrAcGSTN.ToString.Trim) = 15 Then
                        .Text = "GSTN : " & CrAcGSTN & " ::  DL : " & DlNo
                    ElseIf Len(CrAcGSTN.ToString.Trim) = 10 Then
                        .Text = "PAN : " & CrAcGSTN & " ::  DL : " & DlNo
                    Else
                        .Text = "GSTN : " & "N/A" & " ::  DL : " & DlNo
                    End If
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                ' mycontact and myState are not assigned anywhere after their declarations, so
                ' this cell prints only the two labels.
                With det231
                    .Text = "Contact No- " & mycontact & "    " & "State- " & myState
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With dt8a
                    .Cols.Add(det23)
                    .Cols.Add(det231)
                End With

                ' The ToTable calls run in top-to-bottom order: title, memo number and date,
                ' T1/T11, GSTN line, then the column heading.
                .ToTable(dt1, 0)
                .ToTable(dt2, 0)
                .ToTable(dt5, 0)
                .ToTable(dt8a, 0)
                ' The heading is a clone of oHead, so the bold fonts and grid borders below apply
                ' to dtHead. The base cells that item rows reuse keep their own fonts.
                Dim dtHead As tDocuTbl = .GetClone(oHead) 'make the Heading
                Dim fntBold As Font = .Font2Font(FontNor1, FontStyle.Bold)
                With dtHead
                    .Cols(0).Font = fntBold
                    .Cols(1).Font = fntBold
                    .Cols(2).Font = fntBold
                    .Cols(3).Font = fntBold
                    .Cols(4).Font = fntBold
                    .Cols(5).Font = fntBold
                    .Cols(6).Font = fntBold
                    .Cols(7).Font = fntBold
                    .Cols(8).Font = fntBold
                    .Cols(9).Font = fntBold
                    .Cols(10).Font = fntBold
                    .Cols(11).Font = fntBold
                    .Cols(12).Font = fntBold
                End With

                ' Grid borders are set on all 13 heading cells, 0 through 12. A column added to
                ' oHead would need its own line here and in the bold block above.
                dtHead.Cols(0).CellBorder = eCellBorder.Grid

                dtHead.Cols(1).CellBorder = eCellBorder.Grid
                dtHead.Cols(2).CellBorder = eCellBorder.Grid
                dtHead.Cols(3).CellBorder = eCellBorder.Grid

                dtHead.Cols(4).CellBorder = eCellBorder.Grid
                dtHead.Cols(5).CellBorder = eCellBorder.Grid
                dtHead.Cols(6).CellBorder = eCellBorder.Grid
                dtHead.Cols(7).CellBorder = eCellBorder.Grid
                dtHead.Cols(8).CellBorder = eCellBorder.Grid
                dtHead.Cols(9).CellBorder = eCellBorder.Grid
                dtHead.Cols(10).CellBorder = eCellBorder.Grid
                dtHead.Cols(11).CellBorder = eCellBorder.Grid
                dtHead.Cols(12).CellBorder = eCellBorder.Grid

                ' The heading goes into the table once here. Item rows follow through ToTable in
                ' the loop.
                .ToTable(dtHead, 0)

                'repeat
                .ToRepeat(dt1)
                ' Blocks written once with ToTable are also handed to ToRepeat, including the
                ' cloned heading, not oHead.
                .ToRepeat(dt2)
                .ToRepeat(dt5)
                .ToRepeat(dt8a)
                .ToRepeat(dt8)
                .ToRepeat(dtHead)
                'Item Summary

                Dim qty, qtyfr, desc, mfg, batch, exp, hsn, mrpc, rtc, disc, dps, avlb, dd21, T1c2 As String
                ' C1 is recreated with GetNew for each item, so every row is a separate block
                ' built from the same column cells.
                Dim C1 As tDocuTbl

                ' The loop walks the Rows of the DataTable behind BsItemLedger directly. It
                ' therefore goes in table order and does not apply any filter or sort set on the
                ' BindingSource.
                For Each drDtl As DataRow In BsItemLedger.DataSource.Rows

                    ' Quantities are formatted to one decimal place to match DecPlace 1 on their
                    ' columns below.
                    qty = .FormatDec(drDtl("qty"), 1)
                    qtyfr = .FormatDec(drDtl("freeqty"), 1)
                    ' The name is cut to 21 characters and given two leading spaces, which matches
                    ' the two spaces in the "  Description" heading.
                    desc = "  " & Left(drDtl("nm").ToString, 21)

                    ' The MFG text is cut to its first 4 characters, so "ABCDEF" prints as "ABCD".
                    ' Shorter values print as they are.
                    If Len(drDtl("MFG").ToString) > 4 Then
                        mfg = drDtl("MFG").ToString.Substring(0, 4)
                    Else
                        mfg = drDtl("MFG").ToString
                    End If
                    ' The batch is cut to 10 characters, and HSN below to its first 4 characters
                    ' after trimming.
                    batch = Left(drDtl("mybatch").ToString, 10)
                    ' A non-empty expiry value is parsed with CDate and shown as month and
                    ' two-digit year. An empty value leaves the column blank.
                    If drDtl("expdt").ToString <> "" Then
                        exp = CDate(drDtl("expdt")).ToString("MM/yy")
                    Else
                        exp = ""
                    End If

                    If drDtl("HSN").ToString.Trim = "" Then
                        hsn = ""
                    Else
                        hsn = Left(drDtl("hsn").ToString.Trim, 4)
                    End If

                    ' MRP and rate use two decimals and GST uses none. The discount column adds
                    ' the absolute values of the trade and item percentages, so −2 and 3 show as
                    ' 5.0.
                    mrpc = .FormatDec(drDtl("mrpall"), 2)
                    rtc = .FormatDec(drDtl("billrate"), 2)
                    disc = .FormatDec(Math.Abs(drDtl("tradediscpercent")) + Math.Abs(drDtl("idiscPercent")), 1)
                    dps = .FormatDec(drDtl("taxpercent"), 0)
                    ' This guard avoids dividing by zero. Nett per unit is NetAmt spread over paid
                    ' plus free quantity. For example, NetAmt 110 with qty 10 and freeqty 1 gives
                    ' 110 / 11 = 10.00. A zero or negative NetAmt gives "0".
                    If drDtl("NetAmt") > 0 And (drDtl("qty") + drDtl("freeqty")) > 0 Then
                        avlb = .Tools.FormatDec((((drDtl("NetAmt")) / (drDtl("qty") + drDtl("freeqty")))), 2)
                    Else
                        avlb = "0"
                    End If
                    dd21 = .FormatDec(drDtl("NetAmt"), 2)
                    ' A non-empty remark marks the row. The description and MRP cells switch to
                    ' underlined fonts here, and their Underline flags are set to True below.
                    T1c2 = drDtl("remarks").ToString.Trim
                    Dim drugtype As String = drDtl("DrugType").ToString.Trim
                    ' Both branches set the dc3 and ed fonts, so a style from one item does not
                    ' carry over to the next row.
                    If Len(T1c2) > 0 Then
                        dc3.Font = New Font("Arial", 8, FontStyle.Underline)
                        ed.Font = New Font("Arial", 9, FontStyle.Underline)
                    Else
                        dc3.Font = New Font("Arial", 8, FontStyle.Regular)
                        ed.Font = New Font("Arial", 9, FontStyle.Regular)
                    End If
                    ' A drug type adds its first two characters in brackets after the 21-character
                    ' name and makes the description bold. This replaces the underline font set
                    ' just above, though the Underline flag below still follows the remark.
                    If Len(drugtype) > 0 Then
                        desc = "  " & Left(drDtl("nm").ToString, 21) & "(" & Left(drDtl("DrugType").ToString, 2) & ")"
                        dc3.Font = New Font("Arial", 8, FontStyle.Bold)
                    End If

                    C1 = .GetNew
                    With C1
                        .Cols.Add(dc1)
                        .Cols.Add(dc2)
                        .Cols.Add(dc3)
                        .Cols.Add(dc31)
                        .Cols.Add(dc32)
                        .Cols.Add(dcExp)
                        .Cols.Add(dc4)
                        .Cols.Add(ed)
                        .Cols.Add(dc5)
                        .Cols.Add(ho)
                        .Cols.Add(mrp)
                        .Cols.Add(Rate)
                        .Cols.Add(dis)
                    End With
                    ' Values are written by column index, so index 0 is Qty. and index 12 is
                    ' Amount, in oHead's order.
                    With C1
                        .Cols(0).Text = qty
                        .Cols(0).DecPlace = 1
                        .Cols(1).Text = qtyfr
                        .Cols(1).DecPlace = 1
                        If Len(T1c2) > 0 Then
                            .Cols(2).Underline = True
                        Else
                            .Cols(2).Underline = False
                        End If
                        .Cols(2).Text = desc
                        .Cols(3).Text = mfg
                        .Cols(4).Text = batch
                        ' SkipAsNumber is set only on the batch column, index 4.
                        .Cols(4).SkipAsNumber = True
                        .Cols(5).Text = exp
                        .Cols(6).Text = hsn
                        .Cols(6).DecPlace = 0
                        If Len(T1c2) > 0 Then
                            .Cols(7).Underline = True
                        Else
                            .Cols(7).Underline = False
                        End If
                        .Cols(7).Text = mrpc
                        .Cols(8).Text = rtc
                        .Cols(9).Text = disc
                        .Cols(9).DecPlace = 1
                        .Cols(10).Text = dps
                        .Cols(10).DecPlace = 0
                        .Cols(11).Text = avlb
                        .Cols(12).Text = dd21
                    End With
                    ' Each item row is written with ToTable right after it is filled, before the
                    ' next iteration changes the shared cells.
                    .ToTable(C1, 0)   'qty---Amount

                Next

                'Summary 1
                Dim dc11 As tDocuTbl = .GetNew
                ' These summary cells start as labels. After the labelled row is passed to
                ' ToSummary, their texts are overwritten with values for a second row built from
                ' the same cells.
                Dim dc12 As tDocuTbl = .GetNew
                Dim dc13 As tDocuTbl = .GetNew
                Dim dc14 As tDocuTbl = .GetNew
                Dim dc15 As tDocuTbl = .GetNew
                Dim dcGross As tDocuTbl = .GetNew
                Dim dcGrossAmt As tDocuTbl = .GetNew

                With dc11
                    .Text = "Tot Items"
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                With dc12
                    .Text = "Taxable Amt"
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                With dc13
                    .Text = "Tot ED"
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                With dc14
                    .Text = "Tot Free"
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                With dc15
                    .Text = "Tot GST"
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                ' dc6, first a 1-wide heading cell, now becomes a blank 90-wide spacer between Tot
                ' GST and Gross Total.
                With dc6
                    .Text = ""
                    .Width = 90
                End With
                With dcGross
                    .Text = "Gross Total"
                    .Align = eHoriAlign.Center
                    .Width = 160
                End With
                With dcGrossAmt
                    .Text = oT.FormatDec(totTrade, 2)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 80
                End With

                'line 10 Summary 
                Dim dc21 As tDocuTbl = .GetNew
                With dc21
                    .Cols.Add(dc11)
                    .Cols.Add(dc12)
                    .Cols.Add(dc13)
                    .Cols.Add(dc14)
                    .Cols.Add(dc15)
                    .Cols.Add(dc6)
                    .Cols.Add(dcGross)
                    .Cols.Add(dcGrossAmt)
                End With
                ' Only the labelled row gets a top border. The value row built next from the same
                ' cells sets all eight borders to None.
                With dc21
                    .Cols(0).CellBorder = eCellBorder.Top
                    .Cols(1).CellBorder = eCellBorder.Top
                    .Cols(2).CellBorder = eCellBorder.Top
                    .Cols(3).CellBorder = eCellBorder.Top
                    .Cols(4).CellBorder = eCellBorder.Top
                    .Cols(5).CellBorder = eCellBorder.Top
                    .Cols(6).CellBorder = eCellBorder.Top
                    .Cols(7).CellBorder = eCellBorder.Top

                End With

                dc11.Text = .GetCasing("Tot Items", eStrngCase.Normal)
                dc12.Text = .GetCasing("Taxable AMT", eStrngCase.Normal)
                ' These labels follow OTherState. Within the state they read "Tot CGST" and "Tot
                ' SGST". For another state they read "Tot IGST" with a blank fourth cell.
                If OTherState = False Then
                    dc13.Text = "Tot CGST"
                    dc14.Text = "Tot SGST"
                Else
                    dc13.Text = "Tot IGST"
                    dc14.Text = ""
                End If
                dc15.Text = "Tot GST"
                dcGross.Text = .GetCasing("Gross Total", eStrngCase.Normal)
                dcGrossAmt.Text = oT.FormatDec(totAmount, 2)
                ' The label row goes out here. The assignments after this point change the same
                ' cells into the value row.
                .ToSummary(dc21)
                Dim dc211 As tDocuTbl = .GetNew
                With dc211
                    .Cols.Add(dc11)
                    .Cols.Add(dc12)
                    .Cols.Add(dc13)
                    .Cols.Add(dc14)
                    .Cols.Add(dc15)
                    .Cols.Add(dc6)
                    .Cols.Add(dcGross)
                    .Cols.Add(dcGrossAmt)
                End With
                With dc211
                    .Cols(0).CellBorder = eCellBorder.None
                    .Cols(1).CellBorder = eCellBorder.None
                    .Cols(2).CellBorder = eCellBorder.None
                    .Cols(3).CellBorder = eCellBorder.None
                    .Cols(4).CellBorder = eCellBorder.None
                    .Cols(5).CellBorder = eCellBorder.None
                    .Cols(6).CellBorder = eCellBorder.None
                    .Cols(7).CellBorder = eCellBorder.None

                End With

                ' The values line up under the labels. Items is the count of item lines, Taxable
                ' Amt is the master dr_amt, and the tax cells follow the state split.
                dc11.Text = .FormatDec(totCount, 0)
                dc12.Text = .FormatDec(nettamt, 2)
                ' Within the state, totTax is halved between CGST and SGST, so 180 shows as 90.00
                ' and 90.00. For another state, the full 180.00 goes under IGST.
                If OTherState = False Then
                    dc13.Text = .FormatDec(totTax / 2, 2)
                    dc14.Text = .FormatDec(totTax / 2, 2)
                Else
                    dc13.Text = .FormatDec(totTax, 2)
                    dc14.Text = ""
                End If

                dc15.Text = .FormatDec(totTax, 2)
                ' The Gross Total cell pair is reused for the Add charge: its label, from
                ' AddDescription, and AddAmt.
                dcGross.Text = .GetCasing(aDD, eStrngCase.Normal)

                dcGrossAmt.Text = .FormatDec(AddAmt, 2)
                .ToSummary(dc211)

                ' These cells build two more summary rows. The first holds free goods, discount, a
                ' "Total MRP" label and the Less charge. The second places the MRP total under
                ' that label.
                Dim dc7 As tDocuTbl = .GetNew
                Dim dc8 As tDocuTbl = .GetNew
                Dim dc9 As tDocuTbl = .GetNew
                Dim dc81 As tDocuTbl = .GetNew
                Dim dc82 As tDocuTbl = .GetNew
                Dim dc83 As tDocuTbl = .GetNew
                Dim dc84 As tDocuTbl = .GetNew
                Dim dc81Tap3 As tDocuTbl = .GetNew

                'line 11 Summary 
                With dc7
                    .Text = "Tot Free"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                With dc8
                    .Text = .FormatDec(totFree, 2)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With dc9
                    .Text = "Tot Discount"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                ' The discount total is shown as an absolute value, so a negative sum prints
                ' without its sign.
                With dc81
                    .Text = .FormatDec(Math.Abs(totDiscount), 2)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With dc82
                    .Text = "Total MRP"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                With dc83
                    .Text = .GetCasing(LESS, eStrngCase.Normal)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 250
                End With
                With dc84
                    .Text = .FormatDec(LessAmt, 2)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 80
                End With

                'summary type3 '
                Dim dc13b3 As tDocuTbl = .GetNew
                With dc13b3
                    .Cols.Add(dc7)
                    .Cols.Add(dc8)
                    .Cols.Add(dc9)
                    .Cols.Add(dc81)
                    .Cols.Add(dc82)
                    .Cols.Add(dc83)
                    .Cols.Add(dc84)
                End With
                ' The row for free goods, discount and Less is emitted before dc9 and dc83 are
                ' reused in the NETT row.
                .ToSummary(dc13b3)

                Dim dc7Tap3 As tDocuTbl = .GetNew
                Dim dc82Tap3 As tDocuTbl = .GetNew
                Dim dc83Tap3 As tDocuTbl = .GetNew
                Dim dc84Tap3 As tDocuTbl = .GetNew
                With dc7Tap3
                    .Text = "Adjustment"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 270
                End With
                With dc81Tap3
                    .Text = .FormatDec(Math.Abs(totDiscount), 2)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With dc82Tap3
                    .Text = .FormatDec(totMRP, 2)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 90
                End With
                With dc83Tap3
                    .Text = .GetCasing(LESS, eStrngCase.Normal)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 250
                End With
                With dc84Tap3
                    .Text = .FormatDec(LessAmt, 2)
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 80
                End With
                ' The column widths 270, 90, 90, 250 and 80 roughly match the row above. The MRP
                ' total therefore sits below the "Total MRP" label, and Round Off below the Less
                ' charge.
                Dim dc7Tap31 As tDocuTbl = .GetNew
                With dc7Tap31
                    .Cols.Add(dc7Tap3)
                    .Cols.Add(dc81Tap3)
                    .Cols.Add(dc82Tap3)
                    .Cols.Add(dc83Tap3)
                    .Cols.Add(dc84Tap3)
                End With
                ' The Adjustment label comes from AdjDescription, with a fallback to "Adjustment",
                ' and its cell holds AdjAmt in place of the discount shown in the first set-up.
                dc7Tap3.Text = .GetCasing(Adj, eStrngCase.Normal)
                dc81Tap3.Text = .FormatDec(AdjAmt, 2)
                dc82Tap3.Text = .FormatDec(totMRP, 2)
                dc83Tap3.Text = "Round Off"
                dc84Tap3.Text = .FormatDec(roundoAmt, 2)

                .ToSummary(dc7Tap31)

                'NETT Type4

                dc9.Text = ""
                ' dc9, the earlier "Tot Discount" label, is reused as a 600-wide text cell for
                ' narration and balance in the NETT row. It starts empty.
                dc9.Font = FontNor1
                dc9.Color = Color.Black
                dc9.Align = eHoriAlign.Left
                dc9.Width = 600

                Dim dc10Tab1 As tDocuTbl
                ' With the balance option on, the account's NetBalance is looked up by CrAccID.
                ' This uses BsMaster without the guard applied earlier.
                If ModuleMain1.oOPTION1.PrintBalanceOnBill Then
                    Dim ttlLedgerAmt As Decimal = 0
                    ttlLedgerAmt = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                    If IsDBNull(ttlLedgerAmt) Then
                    Else
                        If ttlLedgerAmt <> 0 Then
                            ttlLedgerAmt = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                        Else
                            ttlLedgerAmt = 0
                        End If
                    End If
                    ' Text depends on the balance and narration. Zero balance with narration
                    ' prints just the narration. A nonzero balance without narration prints "Last
                    ' ledger Balance is" and the amount. Both print the two joined by " :: ".
                    ' Neither leaves the cell empty.
                    If ttlLedgerAmt = 0 And Len(NARR) > 0 Then
                        dc9.Text = NARR
                    ElseIf Len(NARR) = 0 And ttlLedgerAmt <> 0 Then
                        dc9.Text = "Last ledger Balance is " & .FormatDec(ttlLedgerAmt, 2).ToString
                    ElseIf ttlLedgerAmt <> 0 And Len(NARR) > 0 Then
                        dc9.Text = "Last ledger Balance is " & .FormatDec(ttlLedgerAmt, 2).ToString & " :: " & NARR
                    End If
                Else
                    ' With the option off, the cell shows only the master journal_remarks, or
                    ' stays empty.
                    If Len(NARR) > 0 Then dc9.Text = NARR Else dc9.Text = ""
                End If
                ' dc82 and dc83, earlier the "Total MRP" and Less cells, become the "NETT (Round)"
                ' label and the bold GrossAmt value.
                dc82.Width = 100
                dc82.Text = "NETT (Round)"
                dc83.Text = .FormatDec(GrossAmt, 2)
                dc83.Bold = True

                dc10Tab1 = .GetNew
                With dc10Tab1
                    .Cols.Add(dc9)
                    .Cols.Add(dc82)
                    .Cols.Add(dc83)
                End With

                ' The NETT row places the 600-wide narration or balance text before the nett label
                ' and amount.
                .ToSummary(dc10Tab1)

                'summary in box
                Dim dc22a1 As tDocuTbl = .GetNew
                Dim dc22a2 As tDocuTbl = .GetNew
                Dim dc22a3 As tDocuTbl = .GetNew

                With dc22a1
                    ' The amount in words comes from NumSpell on GrossAmt, the same figure shown
                    ' as NETT. The two other cells in this row are blank padding.
                    .Text = .NumSpell(Val(GrossAmt))
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 445
                End With
                With dc22a2
                    .Text = ""
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 65
                End With
                With dc22a3
                    .Text = " "
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                End With
                Dim dc22a As tDocuTbl = .GetNew
                With dc22a
                    .Cols.Add(dc22a1)
                    .Cols.Add(dc22a2)
                    .Cols.Add(dc22a3)
                End With
                ' The words row is emitted on its own, after the NETT row and before the footer.
                .ToSummary(dc22a)

                'line13
                Dim dc16 As tDocuTbl = .GetNew

                ' The footer credit is one 700-wide left-aligned cell, wrapped in its own
                ' container and emitted as the last summary row.
                With dc16
                    .Text = "[Powered by Soldalix]"
                    .Font = FontNor1
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 700
                End With

                Dim dc19 As tDocuTbl = .GetNew
                With dc19
                    .Cols.Add(dc16)
                End With
                .ToSummary(dc19)

                ' TableStop comes after every ToTable, ToRepeat and ToSummary call, so any new
                ' block has to be added above this line.
                .TableStop()
            End With
            Return ret
        End Function

#End Region
    End Class
End Namespace
