' Builds a printed A5 landscape approval slip for one sale journal on a WinTable. Heading values
' come from the current rows of BsMaster, BsTran and BsItemLedger, and totals come from SQL
' aggregates over itemtran for the given journalID. The title, four heading rows and a bold
' column-header row are written once with ToTable and registered with ToRepeat, then one grid row
' per item row of the BsItemLedger table is written with ToTable. Footer rows with totals, the GST
' split, add, less, adjustment and round-off amounts, an optional ledger balance, the net amount
' and its NumSpell text are queued with ToSummary before TableStop is called. The footer rows up
' to trw6 each add up to a width of 780, the same as the 13 item columns, so their cells line up
' under the grid.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ModuleSystem
Imports HisabSys.Reports
Imports HisabGstES.Ext
Imports DevExpress.XtraEditors
Imports HisabGstES.oCRH
Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>Report on Windows for SaleBill</summary>
    Public Function SaleBill4A(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
        ' RepoSt is the return value, and nothing below reassigns it, so the function returns
        ' eRepoStatus.NA.
        Dim RepoSt As eRepoStatus = eRepoStatus.NA
        ' The page setup is built before the table because the WinTable constructor takes dp7. The
        ' preview is set to close once printing is done.
        Dim dp7 As New tPgSettings()
        dp7.SetPaper(dp7.Papers.A5)
        dp7.SetMargins(5, 0, 35, 35)
        dp7.PageSettings.Landscape = True
        dp7.AutoPgNo.SwithOn = True
        dp7.AutoPgNo.SkipPage1 = True
        dp7.AutoPgNo.Prefix = "Page :"
        dp7.AutoPgNo.AdjustY = 20
        dp7.ClosePreviewAfterPrint = True
        ' Every row of the slip goes through this WinTable. Inside the With block, calls with a
        ' leading dot such as GetNew, ToTable, ToRepeat, ToSummary and FormatDec go to tb, except
        ' where an inner With on a cell redirects them to that cell.
        Dim tb As New WinTable(dp7, 0, WinTable.eWaitWindType.WaitWind)
        With tb
            Dim DrAmt As Decimal = 0
            Dim bill_no As String = ""
            Dim bill_date As String = ""
            Dim Narration As String = ""
            ' When BsMaster is Nothing or empty, these heading values keep their defaults of zero
            ' and empty strings. Only the current row is read, so the caller must position
            ' BsMaster on the bill's master record.
            If BsMaster IsNot Nothing Then
                If (BsMaster.Count > 0) Then
                    DrAmt = BsMaster.Current("dr_amt")
                    bill_no = BsMaster.Current("voucher_id")
                    ' journal_dt is passed through Tools.DateAny before it is placed in the memo
                    ' heading.
                    bill_date = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    Narration = BsMaster.Current("journal_remarks")
                End If
            End If
            Dim ApplyGst As Boolean = False
            Dim GrossAmt As Decimal = 0
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim TCSamt As Decimal = 0
            Dim T1 As String = ""
            Dim T11 As String = ""
            Dim RegNo As String = ""
            Dim AddText As String = "Add"
            Dim LessText As String = "Less"
            Dim Route As String = ""
            Dim AdjText As String = "Adjustment"
            Dim CrAcGSTN As String = ""

            Dim AdjAmt As Decimal = 0
            Dim TotItem As Integer = 0
            Dim TotFree As Decimal = 0
            Dim TotMRP As Decimal = 0
            Dim TotAmount As Decimal = 0
            Dim TotTrade As Decimal = 0
            Dim TotED As Decimal = 0
            Dim TotGST As Decimal = 0
            Dim totDisc As Decimal = 0
            Dim IsTdisc As Decimal
            Dim IsIdisc As Decimal
            ' These defaults stay in place when no earlier Receive or Journal entry is found for
            ' the party.
            Dim lastPayDt As Date = Now
            Dim lastPayment As Decimal = 0
            Dim lastNarr As String = ""
            ' BsItemLedger is read here with no Nothing or Count check, so it must have a current
            ' row. OtherState decides the tax layout in the footer: True prints one IGST total,
            ' and False splits GST into CGST and SGST halves.
            CrAcGSTN = BsItemLedger.Current("CrAcGSTN").ToString
            ApplyGst = BsItemLedger.Current("OtherState")
            RegNo = BsItemLedger.Current("RegNo").ToString
            ' When BsTran is Nothing or empty, this whole block is skipped, including the itemtran
            ' totals and discount sums. The footer then prints those totals as zero.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    GrossAmt = BsTran.Current("GrossAmt")
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    AdjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    T1 = BsTran.Current("T1")
                    T11 = BsTran.Current("T11")
                    ' A null TCSamount becomes 0, because assigning DBNull to a Decimal would
                    ' fail.
                    If IsDBNull(BsTran.Current("TCSamount")) Then
                        TCSamt = 0
                    Else
                        TCSamt = BsTran.Current("TCSamount")
                    End If
                    ' Aggregates without GROUP BY return exactly one row even when the journal has
                    ' no itemtran lines, and ISNULL turns each empty SUM into 0. COUNT(ItemID)
                    ' counts only lines with a non-null ItemID. totMRP is MRP times totqty,
                    ' totFree prices the free quantity at MRP, totTrade is billRate times qty, and
                    ' totED is EDamt times qty.
                    Dim dsq As String = "SELECT COUNT(ItemID) as totCount,ISNULL(SUM(mrpall*totqty),0) as totMRP,ISNULL(SUM(NetAmt),0) as totAmount,ISNULL(SUM(billRate*qty),0) as totTrade,ISNULL(SUM(EDamt*qty),0) as totED,ISNULL(SUM(mrpall*freeqty),0) as totFree,ISNULL(SUM(TaxAmt),0) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                    Using drr As SqlClient.SqlDataReader = oSQL.Run.Reader(dsq, eConnString.BussinessOrData)
                        If drr.HasRows Then
                            ' The query returns a single aggregate row, so this loop body runs
                            ' once.
                            While drr.Read
                                TotItem = drr("totCount")
                                TotMRP = drr("totMRP")
                                TotAmount = drr("totAmount")
                                TotTrade = drr("totTrade")
                                TotED = drr("totED")
                                TotFree = drr("totFree")
                                TotGST = drr("totTax")
                            End While
                        End If
                    End Using
                    ' Both discounts are taken on the rate less ED, times qty. For example,
                    ' idiscPercent 2, billRate 110, EDamt 10 and qty 5 give 2 × 100 × 5 × 0.01 =
                    ' 10. The two sums are added into totDisc, and its absolute value is printed
                    ' in the footer.
                    IsIdisc = oSQL.Run.GetValue("SELECT ISNULL(SUM(idiscPercent*(billRate-EDamt)*qty*0.01),0) FROM itemtran WHERE journalID = " & journalID.ToString)
                    IsTdisc = oSQL.Run.GetValue("SELECT ISNULL(SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01),0) FROM itemtran WHERE journalID = " & journalID.ToString)
                    totDisc = CDec(IsIdisc + IsTdisc)
                    AddText = "Add " + BsTran.Current("AddDescription").ToString.Trim
                    LessText = "Less " + BsTran.Current("LessDescription").ToString.Trim
                    ' When AdjDescription is blank, the adjustment caption falls back to
                    ' "Adjustment" two lines below.
                    AdjText = BsTran.Current("AdjDescription").ToString.Trim
                    AddText = CStr(IIf((AddText.Length > 0), AddText, "Add"))
                    LessText = CStr(IIf((LessText.Length > 0), LessText, "Less"))
                    AdjText = CStr(IIf((AdjText.Length > 0), AdjText, "Adjustment"))
                    ' RouteName is shown in brackets after T11 in the third heading row.
                    Route = BsItemLedger.Current("RouteName")

                    ' Fetches the latest Receive or Journal entry for the bill's credit account,
                    ' ordered by journal_dt descending and keeping the first row. This reads
                    ' BsMaster.Current, so BsMaster must have a row whenever BsTran does.
                    Dim sq As String = "select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" + BsMaster.Current("CrAccID").ToString + " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc"
                    Using dt As DataTable = oSQL.openQuery(sq, -100)
                        If dt.Rows.Count > 0 Then
                            ' The fields are only overwritten when a row comes back; otherwise
                            ' Now, 0 and an empty string remain.
                            lastPayDt = dt.Rows(0)("journal_dt").ToString
                            lastPayment = Val(dt.Rows(0)("dr_amt").ToString)
                            lastNarr = dt.Rows(0)("journal_remarks").ToString
                        End If
                    End Using

                End If
            End If
            ' font1 (Arial 9) is the base font for most cells. Font2Font derives the 11-point
            ' title font from it.
            Dim font1 As New Font("Arial", 9, FontStyle.Regular)
            Dim font2 As Font = .Font2Font(font1, 11)
            ' The title cell is right-aligned within a width of 80.
            Dim style1 As tDocuTbl = .GetNew
            With style1
                .Text = "APPROVAL SLIP"
                .Font = font2
                .Color = Color.Black
                .Width = 80
                .Align = HisabSys.eHoriAlign.Right
            End With
            ' These are the thirteen column templates for the item grid, in print order from MFG
            ' to Amount. Their widths sum to 780 (40+90+40+50+175+45+35+55+55+35+35+55+70), which
            ' is the width the footer rows below are laid out to match.
            Dim style0 As tDocuTbl = .GetNew
            Dim style01 As tDocuTbl = .GetNew
            Dim style02 As tDocuTbl = .GetNew
            Dim style03 As tDocuTbl = .GetNew
            Dim style04 As tDocuTbl = .GetNew
            Dim style05 As tDocuTbl = .GetNew
            Dim style06 As tDocuTbl = .GetNew
            Dim style07 As tDocuTbl = .GetNew
            Dim style08 As tDocuTbl = .GetNew
            Dim style09 As tDocuTbl = .GetNew
            Dim style010 As tDocuTbl = .GetNew
            Dim style011 As tDocuTbl = .GetNew
            Dim style012 As tDocuTbl = .GetNew
            Dim style13 As tDocuTbl = .GetNew
            Dim style014 As tDocuTbl = .GetNew
            With style0
                .Text = "MFG"
                .Font = font1
                .Color = Color.Black
                .Width = 40
            End With
            With style01
                .Text = "Batch"
                .Font = font1
                .Color = Color.Black
                .Width = 90
            End With
            With style02
                .Text = "Exp"
                .Font = font1
                .Width = 40
            End With
            With style03
                .Text = "HSN"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 50
            End With
            ' Description uses Arial 8, one point smaller than the other columns. The item loop
            ' changes the font on this same object for each row.
            With style04
                .Text = "  Description"
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.Black
                .Width = 175
            End With
            With style05
                .Text = "Qty."
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 45
            End With
            With style06
                .Text = "Fr."
                .Font = font1
                .Align = HisabSys.eHoriAlign.Center
                .Color = Color.Black
                .Width = 35
            End With
            With style07
                .Text = "MRP"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 55
            End With
            With style08
                .Text = "Rate"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 55
            End With

            With style09
                .Text = "Dis"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 35
            End With
            With style010
                .Text = "GST"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 35
            End With
            With style011
                .Text = "Nett"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 55
            End With
            With style012
                .Text = "Amount"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 70
            End With
            With style13
                .Text = "Rem"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 20
            End With
            With style014
                .Text = "H1"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 20
            End With
            ' tbrw itself is never written to the table. It is the template that GetClone copies
            ' to make the bold header row.
            Dim tbrw As tDocuTbl = .GetNew
            With tbrw

                .Cols.Add(style0)
                .Cols.Add(style01)
                .Cols.Add(style02)
                .Cols.Add(style03)
                .Cols.Add(style04)
                .Cols.Add(style05)
                .Cols.Add(style06)
                .Cols.Add(style07)
                .Cols.Add(style08)
                .Cols.Add(style09)
                .Cols.Add(style010)
                .Cols.Add(style011)
                .Cols.Add(style012)
            End With
            'Next Section
            Dim headingRow1 As tDocuTbl = .GetNew
            ' Each heading row pairs a blank 400-wide cell with a 100-wide text cell, so the
            ' heading text starts 400 units in from the left edge.
            Dim headingRow2 As tDocuTbl = .GetNew
            Dim headingRow3 As tDocuTbl = .GetNew
            Dim headingRow4 As tDocuTbl = .GetNew
            Dim style11 As tDocuTbl = .GetNew
            Dim style12 As tDocuTbl = .GetNew
            Dim style21 As tDocuTbl = .GetNew
            Dim style22 As tDocuTbl = .GetNew
            Dim style31 As tDocuTbl = .GetNew
            Dim style32 As tDocuTbl = .GetNew
            Dim style41 As tDocuTbl = .GetNew
            Dim style42 As tDocuTbl = .GetNew
            With style11
                .Text = ""
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 400
            End With
            With style12
                ' bill_no and bill_date come from BsMaster and stay empty when it has no row.
                .Text = "Memo No. " & bill_no & "  Memo Date : " & bill_date
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 100
            End With
            With headingRow1
                .Cols.Add(style11)
                .Cols.Add(style12)
            End With

            With style21
                .Text = ""
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 400
            End With
            With style22
                ' T1 comes from the current BsTran row and fills the second heading row on its
                ' own.
                .Text = T1
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 100
            End With
            With headingRow2
                .Cols.Add(style21)
                .Cols.Add(style22)
            End With
            With style31
                .Text = ""
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 400
            End With
            With style32
                .Text = T11 & " [Route : " & Route & "]"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 100
            End With
            With headingRow3
                .Cols.Add(style31)
                .Cols.Add(style32)
            End With
            With style41
                .Text = ""
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 400
            End With
            With style42
                ' The length of the trimmed party tax number picks the label. Exactly 15
                ' characters prints GSTN, 10 prints PAN, and any other length, including empty,
                ' prints "GSTN : N/A". The untrimmed value is printed, and RegNo follows as DL in
                ' every case.
                If Len(CrAcGSTN.ToString.Trim) = 15 Then
                    .Text = "GSTN : " & CrAcGSTN & " ::  DL : " & RegNo
                ElseIf Len(CrAcGSTN.ToString.Trim) = 10 Then
                    .Text = "PAN : " & CrAcGSTN & " ::  DL : " & RegNo
                Else
                    .Text = "GSTN : N/A ::  DL : " & RegNo
                End If


                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 100
            End With
            With headingRow4
                .Cols.Add(style41)
                .Cols.Add(style42)
            End With
            ' The title and heading rows are written once here for the first page. ToRepeat below
            ' registers the same objects to print on each later page.
            .ToTable(style1, 0)
            .ToTable(headingRow1, 0)
            .ToTable(headingRow2, 0)
            .ToTable(headingRow3, 0)
            .ToTable(headingRow4, 0)

            ' Cloning tbrw gives the header the same 13 columns and widths as the item rows. Only
            ' the bold font from Font2Font and the grid borders on indexes 0 to 12 differ.
            Dim [thRow] As tDocuTbl = .GetClone(tbrw)
            Dim ThFont As Font = .Font2Font(font1, FontStyle.Bold)
            With [thRow]
                .Cols(0).Font = ThFont
                .Cols(1).Font = ThFont
                .Cols(2).Font = ThFont
                .Cols(3).Font = ThFont
                .Cols(4).Font = ThFont
                .Cols(5).Font = ThFont
                .Cols(6).Font = ThFont
                .Cols(7).Font = ThFont
                .Cols(8).Font = ThFont
                .Cols(9).Font = ThFont
                .Cols(10).Font = ThFont
                .Cols(11).Font = ThFont
                .Cols(12).Font = ThFont
            End With
            With [thRow]
                .Cols(0).CellBorder = eCellBorder.Grid
                .Cols(1).CellBorder = eCellBorder.Grid
                .Cols(2).CellBorder = eCellBorder.Grid
                .Cols(3).CellBorder = eCellBorder.Grid
                .Cols(4).CellBorder = eCellBorder.Grid
                .Cols(5).CellBorder = eCellBorder.Grid
                .Cols(6).CellBorder = eCellBorder.Grid
                .Cols(7).CellBorder = eCellBorder.Grid
                .Cols(8).CellBorder = eCellBorder.Grid
                .Cols(9).CellBorder = eCellBorder.Grid
                .Cols(10).CellBorder = eCellBorder.Grid
                .Cols(11).CellBorder = eCellBorder.Grid
                .Cols(12).CellBorder = eCellBorder.Grid
            End With
            .ToTable([thRow], 0)
            'write thead on each new page.
            .ToRepeat(style1)
            .ToRepeat(headingRow1)
            .ToRepeat(headingRow2)
            .ToRepeat(headingRow3)
            .ToRepeat(headingRow4)
            .ToRepeat([thRow])
            'end write thead
            For Each dr As DataRow In BsItemLedger.DataSource.Rows
                Dim mfg0 As String
                ' MFG is cut to its first three characters, so "ABCDE" becomes "ABC". Values of
                ' three characters or fewer print unchanged.
                If Len(dr("MFG").ToString) > 3 Then
                    mfg0 = dr("MFG").ToString.Substring(0, 3)
                Else
                    mfg0 = dr("MFG").ToString
                End If
                ' The trimmed batch keeps at most 11 characters. Further down, the HSN keeps at
                ' most 6 and the item name 23.
                Dim batch0 As String = Left(dr("mybatch").ToString.Trim, 11)
                Dim Exp0 As String
                ' An empty expdt prints blank. Any other value is converted with CDate and printed
                ' as month and two-digit year.
                If dr("expdt").ToString <> "" Then
                    Exp0 = CDate(dr("expdt")).ToString("MM/yy")
                Else
                    Exp0 = ""
                End If
                Dim hsn As String
                If dr("HSN").ToString.Trim = "" Then
                    hsn = ""
                Else
                    hsn = Left(dr("hsn").ToString.Trim, 6)
                End If
                Dim itemName0 As String = "  " + Left(dr("nm").ToString, 23)
                ' Quantities are formatted to 1 decimal, and MRP and rate to 2.
                Dim qty0 As String = .FormatDec(dr("qty"), 1)
                Dim Free0 As String = .FormatDec(dr("freeqty"), 1)
                Dim mrp0 As String = .FormatDec(dr("mrpall"), 2)
                Dim billRate As String = .FormatDec(dr("billrate"), 2)
                ' The discount column adds the absolute values of the trade and item discount
                ' percents. For example, -5 and 2 print as 7.0.
                Dim TDiscPer As String = .FormatDec(Math.Abs(dr("tradediscpercent")) + Math.Abs(dr("idiscPercent")), 1)
                Dim GstPer As String = .FormatDec(dr("taxpercent"), 0)
                Dim nettRate As String
                ' The net rate spreads NetAmt over the paid plus free quantity. For example,
                ' NetAmt 1000 with qty 9 and freeqty 1 gives 100.00. A zero or negative NetAmt, or
                ' a total quantity of zero, prints "0", which also avoids dividing by zero.
                If dr("NetAmt") > 0 And dr("qty") + dr("freeqty") > 0 Then
                    nettRate = .Tools.FormatDec(dr("NetAmt") / (dr("qty") + dr("freeqty")), 2)
                Else
                    nettRate = "0"
                End If
                Dim TotalAmt As String = .FormatDec(dr("NetAmt"), 2)
                Dim remarks As String = dr("remarks").ToString.Trim
                Dim drugType As String = dr("DrugType").ToString.Trim
                ' Lines with remarks get an underlined description and MRP. The same style04 and
                ' style07 objects are added to every row, so each branch sets the font explicitly;
                ' otherwise the previous row's choice would carry over.
                If Len(remarks) > 0 Then
                    style04.Font = New Font("Arial", 8, FontStyle.Underline)
                    style07.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    style04.Font = New Font("Arial", 8, FontStyle.Regular)
                    style07.Font = New Font("Arial", 9, FontStyle.Regular)
                End If
                ' A non-empty DrugType shortens the name to 20 characters and appends the first
                ' two characters of DrugType in brackets. The bold font set here replaces the
                ' underline font chosen above.
                If Len(drugType) > 0 Then
                    itemName0 = "  " & Left(dr("nm").ToString, 20) + "(" & Left(dr("DrugType").ToString, 2) & ")"
                    style04.Font = New Font("Arial", 8, FontStyle.Bold)
                End If
                ' Each item row takes the same 13 templates in grid order, so Cols indexes 0 to 12
                ' line up with the header columns.
                Dim trw1 As tDocuTbl = .GetNew
                With trw1
                    .Cols.Add(style0)
                    .Cols.Add(style01)
                    .Cols.Add(style02)
                    .Cols.Add(style03)
                    .Cols.Add(style04)
                    .Cols.Add(style05)
                    .Cols.Add(style06)
                    .Cols.Add(style07)
                    .Cols.Add(style08)
                    .Cols.Add(style09)
                    .Cols.Add(style010)
                    .Cols.Add(style011)
                    .Cols.Add(style012)
                    .Cols(0).Text = mfg0
                    .Cols(1).Text = batch0
                    .Cols(1).SkipAsNumber = True
                    If Len(remarks) > 0 Then
                        .Cols(4).Underline = True
                    Else
                        .Cols(4).Underline = False
                    End If
                    .Cols(2).Text = Exp0
                    .Cols(3).Text = hsn
                    ' Each DecPlace value matches the decimals used when the text was formatted
                    ' above: 0 for HSN, 1 for discount and 0 for GST percent.
                    .Cols(3).DecPlace = 0
                    .Cols(4).Text = itemName0
                    .Cols(5).Text = qty0
                    .Cols(6).Text = Free0
                    If Len(remarks) > 0 Then
                        .Cols(7).Underline = True
                    Else
                        .Cols(7).Underline = False
                    End If
                    .Cols(7).Text = mrp0
                    .Cols(8).Text = billRate
                    .Cols(9).Text = TDiscPer
                    .Cols(9).DecPlace = 1
                    .Cols(10).Text = GstPer
                    .Cols(10).DecPlace = 0
                    .Cols(11).Text = nettRate
                    .Cols(12).Text = TotalAmt
                End With
                .ToTable(trw1, 0)
            Next
            ' The With blocks below give these footer cells starting labels. The texts assigned
            ' just before each ToSummary call are the ones that row carries.
            Dim style41ft As tDocuTbl = .GetNew
            Dim style42ft As tDocuTbl = .GetNew
            Dim style43ft As tDocuTbl = .GetNew
            Dim style44ft As tDocuTbl = .GetNew
            Dim style45ft As tDocuTbl = .GetNew
            Dim style46ft As tDocuTbl = .GetNew
            Dim style47ft As tDocuTbl = .GetNew
            With style41ft
                .Text = "Tot Items"
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style42ft
                .Text = "Taxable Amt"
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style43ft
                .Text = "Tot ED"
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style44ft
                .Text = "Tot Free"
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style45ft
                .Text = "Tot GST"
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            ' style014 becomes a blank spacer 90 wide, so the eight cells of trw2 and trw3 total
            ' 6×90+160+80 = 780, matching the grid.
            With style014
                .Text = ""
                .Width = 90
            End With
            With style46ft
                .Text = "Gross Total"
                .Align = HisabSys.eHoriAlign.Center
                .Width = 160
            End With
            With style47ft
                ' This TotTrade text is replaced by TotAmount, the itemtran NetAmt sum, before
                ' trw2 is summarised.
                .Text = tb.FormatDec(TotTrade, 2)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 80
            End With
            Dim trw2 As tDocuTbl = .GetNew
            With trw2
                .Cols.Add(style41ft)
                .Cols.Add(style42ft)
                .Cols.Add(style43ft)
                .Cols.Add(style44ft)
                .Cols.Add(style45ft)
                .Cols.Add(style014)
                .Cols.Add(style46ft)
                .Cols.Add(style47ft)
            End With
            With trw2
                ' A top border on all eight cells separates the footer from the item grid.
                .Cols(0).CellBorder = eCellBorder.Top
                .Cols(1).CellBorder = eCellBorder.Top
                .Cols(2).CellBorder = eCellBorder.Top
                .Cols(3).CellBorder = eCellBorder.Top
                .Cols(4).CellBorder = eCellBorder.Top
                .Cols(5).CellBorder = eCellBorder.Top
                .Cols(6).CellBorder = eCellBorder.Top
                .Cols(7).CellBorder = eCellBorder.Top
            End With
            style41ft.Text = .GetCasing("Tot Items", eStrngCase.Proper)
            style42ft.Text = .GetCasing("Taxable AMT", eStrngCase.Proper)
            ' The tax labels follow ApplyGst so that they match the values placed under them in
            ' trw3.
            If ApplyGst = False Then
                style43ft.Text = "Tot CGST"
                style44ft.Text = "Tot SGST"
            Else
                style43ft.Text = "Tot IGST"
                style44ft.Text = ""
            End If
            style45ft.Text = "Tot GST"
            style46ft.Text = .GetCasing("Gross Total", eStrngCase.Proper)
            style47ft.Text = tb.FormatDec(TotAmount, 2)
            ' trw2 is the label row. trw3 is built from the same cell objects, and those objects
            ' get value texts before trw3 is summarised.
            .ToSummary(trw2)
            Dim trw3 As tDocuTbl = .GetNew
            With trw3
                .Cols.Add(style41ft)
                .Cols.Add(style42ft)
                .Cols.Add(style43ft)
                .Cols.Add(style44ft)
                .Cols.Add(style45ft)
                .Cols.Add(style014)
                .Cols.Add(style46ft)
                .Cols.Add(style47ft)
            End With
            ' The values row has no borders.
            With trw3
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With
            style41ft.Text = .FormatDec(TotItem, 0)
            ' Taxable Amt shows dr_amt from the master row, not a sum from itemtran.
            style42ft.Text = .FormatDec(DrAmt, 2)
            If ApplyGst = False Then
                ' For an intra-state bill, TotGST 180 prints 90.00 as CGST and 90.00 as SGST. For
                ' an IGST bill, the full 180.00 goes in the first cell and the SGST cell is blank.
                ' Tot GST shows 180.00 either way.
                style43ft.Text = .FormatDec(TotGST / 2, 2)
                style44ft.Text = .FormatDec(TotGST / 2, 2)
            Else
                style43ft.Text = .FormatDec(TotGST, 2)
                style44ft.Text = ""
            End If
            style45ft.Text = .FormatDec(TotGST, 2)
            ' The right side of the values row puts the Add caption and AddAmt under Gross Total.
            style46ft.Text = .GetCasing(AddText, eStrngCase.Proper)
            style47ft.Text = .FormatDec(AddAmt, 2)
            .ToSummary(trw3)

            ' trw4 uses five cells of 90 plus 250 and 80, giving 780. It shows free value,
            ' discount, the Total MRP label, and the Less caption and amount.
            Dim style49ft As tDocuTbl = .GetNew
            Dim style410ft As tDocuTbl = .GetNew
            Dim style411ft As tDocuTbl = .GetNew
            Dim style412ft As tDocuTbl = .GetNew
            Dim style413ft As tDocuTbl = .GetNew
            Dim style414ft As tDocuTbl = .GetNew
            Dim style415ft As tDocuTbl = .GetNew
            Dim style416ft As tDocuTbl = .GetNew
            With style49ft
                .Text = "Tot Free"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style410ft
                ' Inside these With blocks the leading dot refers to the cell itself, so FormatDec
                ' and GetCasing are called on the tDocuTbl rather than on tb.
                .Text = style410ft.FormatDec(TotFree, 2)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 90
            End With
            With style411ft
                .Text = "Tot Discount"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style412ft
                .Text = style412ft.FormatDec(Math.Abs(totDisc), 2)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 90
            End With
            With style413ft
                .Text = "Total MRP"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style414ft
                .Text = style414ft.GetCasing(LessText, eStrngCase.Proper)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 250
            End With
            With style415ft
                .Text = style415ft.FormatDec(LessAmt, 2)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 80
            End With
            Dim trw4 As tDocuTbl = .GetNew
            With trw4
                .Cols.Add(style49ft)
                .Cols.Add(style410ft)
                .Cols.Add(style411ft)
                .Cols.Add(style412ft)
                .Cols.Add(style413ft)
                .Cols.Add(style414ft)
                .Cols.Add(style415ft)
            End With
            .ToSummary(trw4)
            ' trw5 widths are 270+90+90+250+80 = 780. TotMRP sits at 360 to 450, under the Total
            ' MRP label of trw4, and the round-off value sits under LessAmt.
            Dim style413ft1 As tDocuTbl = .GetNew
            Dim style414ft1 As tDocuTbl = .GetNew
            Dim style415ft1 As tDocuTbl = .GetNew
            Dim style416ft1 As tDocuTbl = .GetNew
            With style413ft1
                .Text = "Adjustment"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 270
            End With
            With style416ft
                .Text = style416ft.FormatDec(Math.Abs(totDisc), 2)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 90
            End With
            With style414ft1
                .Text = style414ft1.FormatDec(TotMRP, 2)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 90
            End With
            With style415ft1
                .Text = style415ft1.GetCasing(LessText, eStrngCase.Proper)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 250
            End With
            With style416ft1
                .Text = style416ft1.FormatDec(LessAmt, 2)
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
                .Width = 80
            End With
            Dim trw5 As tDocuTbl = .GetNew
            With trw5
                .Cols.Add(style413ft1)
                .Cols.Add(style416ft)
                .Cols.Add(style414ft1)
                .Cols.Add(style415ft1)
                .Cols.Add(style416ft1)
            End With
            ' These assignments replace the starting texts. The row then carries the adjustment
            ' caption and AdjAmt, TotMRP, and a Round Off label with RoundOffAmt.
            style413ft1.Text = .GetCasing(AdjText, eStrngCase.Proper)
            style416ft.Text = .FormatDec(AdjAmt, 2)
            style414ft1.Text = .FormatDec(TotMRP, 2)
            style415ft1.Text = "Round Off"
            style416ft1.Text = .FormatDec(RoundOffAmt, 2)
            .ToSummary(trw5)
            ' style411ft is widened to 600 and cleared to hold the narration or balance text in
            ' trw6. Together with style413ft at 100 and style414ft at 80, the row totals 780.
            With style411ft
                .Text = ""
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 600
            End With
            ' When PrintBalanceOnBill is on, the party's NetBalance is looked up in AccLedgerList
            ' by the master row's CrAccID. This again requires BsMaster to have a current row.
            If ModuleMain1.oOPTION1.PrintBalanceOnBill Then
                Dim projLight As Decimal = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                If IsDBNull(projLight) Then
                Else
                    ' A non-zero balance runs the same query again, and a zero balance stays 0.
                    If projLight <> 0 Then
                        projLight = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                    Else
                        projLight = 0
                    End If
                End If
                ' With a zero balance and a narration, only the narration prints. With a balance
                ' and no narration, only "Last ledger Balance is" and the amount print. With both,
                ' the balance comes first, then " :: ", then the narration. With neither, the cell
                ' stays blank as cleared above.
                If projLight = 0 And Len(Narration) > 0 Then
                    style411ft.Text = Narration
                ElseIf Len(Narration) = 0 And projLight <> 0 Then
                    style411ft.Text = "Last ledger Balance is " & .FormatDec(projLight, 2).ToString
                ElseIf projLight <> 0 And Len(Narration) > 0 Then
                    style411ft.Text = "Last ledger Balance is " & .FormatDec(projLight, 2).ToString & " :: " & Narration
                End If

            Else
                ' With the option off, only the master narration can fill this cell.
                If Len(Narration) > 0 Then
                    style411ft.Text = Narration
                Else
                    style411ft.Text = ""
                End If
            End If
            ' style413ft and style414ft were already used in trw4. Here they are relabelled as
            ' NETT (Round) and the bold GrossAmt, then resized so trw6 lines up.
            style413ft.Width = 100
            style413ft.Text = "NETT (Round)"
            style414ft.Text = .FormatDec(GrossAmt, 2)
            style414ft.Bold = True
            style414ft.Width = 80
            Dim trw6 As tDocuTbl = .GetNew
            With trw6
                .Cols.Add(style411ft)
                .Cols.Add(style413ft)
                .Cols.Add(style414ft)
            End With
            .ToSummary(trw6)

            Dim style416ft2 As tDocuTbl = .GetNew
            Dim style417ft As tDocuTbl = .GetNew
            Dim style416f3 As tDocuTbl = .GetNew
            With style416ft2
                ' Inside this With, the leading dot makes this call go to style416ft2. It takes
                ' GrossAmt, the same figure printed as NETT (Round).
                .Text = .NumSpell(Val(GrossAmt))
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 445
            End With
            With style417ft
                .Text = "E. & O. E."
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 65
            End With
            ' The third cell of trw7 has no width set, unlike the other footer cells.
            With style416f3
                .Text = ""
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Center
            End With
            Dim trw7 As tDocuTbl = .GetNew
            With trw7
                .Cols.Add(style416ft2)
                .Cols.Add(style417ft)
                .Cols.Add(style416f3)
            End With
            .ToSummary(trw7)
            ' The last summary row is a single left-aligned cell 700 wide.
            Dim style418f3 As tDocuTbl = .GetNew
            With style418f3
                .Text = "[Powered by Hisab]"
                .Font = font1
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Left
                .Width = 700
            End With
            Dim trw8 As tDocuTbl = .GetNew
            With trw8
                .Cols.Add(style418f3)
            End With
            .ToSummary(trw8)
            ' TableStop is called only after every header, item and summary row has been given to
            ' the table.
            .TableStop()
        End With
        Return RepoSt
    End Function
End Class
End Namespace
