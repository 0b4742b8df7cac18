' Builds a printable GST sale invoice for one journal entry as a WinTable report. Header values
' come from the current rows of BsMaster, BsTran and BsItemLedger. Item totals, discount sums, the
' last payment and, optionally, the ledger balance come from SQL queries keyed on journalID or on
' the master row's CrAccID. The report is assembled in a fixed order: page settings, heading rows
' passed to ToTable and then to ToRepeat, one item row per source DataRow, summary rows passed to
' ToSummary, then TableStop. Many cell objects are reused across rows with their text changed
' between calls, so the order of assignments around each ToTable or ToSummary call decides what
' each row carries.
Imports DevExpress.XtraEditors
Imports HisabSys
Namespace HisabGST.oReports
Partial Public Class WIN


    ''' <summary>
    ''' BsItemLedger must be non-null and have a current row, since its fields are read without a
    ''' check. BsMaster and BsTran may be null or empty; their values then keep the defaults
    ''' declared below: zero amounts, empty voucher text, and the captions 'Add', 'Less' and
    ''' 'Adjustment'. journalID is concatenated into the SQL text as an integer.
    ''' </summary>
    Function SaleBill11(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
        Dim vStatus As eRepoStatus = eRepoStatus.NA

        ' Paper, margins, page numbering with the 'Page :' prefix and SkipPage1, and
        ' ClosePreviewAfterPrint are all fixed before the report object exists, because PgSett is
        ' handed to the WinTable constructor.
        Dim PgSett As New Reports.tPgSettings()
        With PgSett
            .SetPaper(.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With
        ' Inside the With block, Rpt receives every GetNew, ToTable, ToRepeat, ToSummary and
        ' TableStop call.
        Dim Rpt As New Reports.WinTable(PgSett, 0, HisabSys.Reports.WinTable.eWaitWindType.WaitWind)


        With Rpt
            ' With BsMaster null or empty, dr_amt stays 0, so the taxable amount prints as zero
            ' and the memo heading shows an empty voucher number and date.
            Dim dr_amt As Decimal = 0
            Dim voucher_id As String = ""
            Dim journal_dt As String = ""
            Dim journal_remarks As String = ""


            If (BsMaster IsNot Nothing) Then
                If (BsMaster.Count > 0) Then
                    ' Only the current row of BsMaster is read. Its dr_amt later fills the
                    ' taxable-amount cell of the totals value row, not the net amount.
                    dr_amt = BsMaster.Current("dr_amt")
                    voucher_id = BsMaster.Current("voucher_id")
                    ' journal_dt goes through CDate before Tools.DateAny formats it, so a value
                    ' CDate cannot convert raises an exception here.
                    journal_dt = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                    journal_remarks = BsMaster.Current("journal_remarks")
                End If
            End If

            ' bRetLater decides whether tax prints as CGST plus SGST (False) or as a single IGST
            ' figure (True). It is filled from the OtherState field below.
            Dim bRetLater As Boolean = False
            Dim GrossAmt As Decimal = 0
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim Type1 As String = ""
            Dim Type11 As String = ""

            Dim VehicleID As String = ""

            Dim AddDesc As String = "Add"
            Dim LessDesc As String = "Less"
            Dim seller As String = ""
            Dim RemarksAdj As String = "Adjustment"
            Dim RetailerGST As String = ""

            '3 July 2022 adjAmt
            Dim adjAmt As Decimal = 0
            ' These totals stay 0 when BsTran is null or empty, because the queries that fill them
            ' run only inside that branch.
            Dim itemCount As Integer = 0
            Dim totMRP As Decimal = 0
            Dim totED As Decimal = 0
            Dim totFree As Decimal = 0
            Dim totRel As Decimal = 0
            Dim totTax As Decimal = 0
            Dim totAmount As Decimal = 0
            Dim totTrade As Decimal = 0

            ' Despite the Percent suffix, these hold money amounts: each is a SUM of percent ×
            ' (billRate − EDamt) × qty × 0.01.
            Dim cmpDiscPercent As Decimal = 0
            Dim schemeDiscPercent As Decimal = 0

            ' lastPayDate defaults to the current time, but the footer prints it only when a
            ' positive lastPayAmt was found.
            Dim lastPayDate As Date = Now
            Dim lastPayAmt As Decimal = 0
            Dim lastPayramarks As String = ""


            ' BsItemLedger.Current supplies the party's tax ID, the state flag, RegNo, phone and
            ' state code for the header. These reads happen regardless of the BsTran checks.
            RetailerGST = BsItemLedger.Current("CrAcGSTN").ToString
            bRetLater = BsItemLedger.Current("OtherState")
            VehicleID = BsItemLedger.Current("RegNo").ToString
            Dim Phone As String = BsItemLedger.Current("Phone").ToString
            Dim state As String = BsItemLedger.Current("CrAcStateCode").ToString

            If BsTran IsNot Nothing Then
                If (BsTran.Count > 0) Then
                    ' Bill-level amounts and the captions T1 and T11 come from the current BsTran
                    ' row. T1 appears beside the company name and T11 beside the first address
                    ' line.
                    GrossAmt = BsTran.Current("GrossAmt")
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    adjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    Type1 = BsTran.Current("T1")
                    Type11 = BsTran.Current("T11")


                    ' One aggregate over itemtran for the journal. totMRP multiplies by totqty,
                    ' while totTrade and totED multiply by qty. totFree values the free quantity
                    ' at MRP: mrpall 50 with freeqty 2 adds 100.
                    Dim qxTotal As String = "SELECT COUNT(ItemID) as totCount," & _
                                        "SUM(mrpall*totqty) as totMRP," & _
                                        "SUM(NetAmt) as totAmount," & _
                                        "SUM(billRate*qty) as totTrade," & _
                                        "SUM(EDamt*qty) as totED," & _
                                        "SUM(mrpall*freeqty) as totFree," & _
                                        "SUM(TaxAmt) as totTax " & _
                                        "FROM itemtran WHERE journalID = " & journalID.ToString

                    ' An aggregate SELECT without GROUP BY returns one row, so the While loop
                    ' assigns each total once.
                    Using myRD As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(qxTotal, eConnString.Bussiness)
                        If myRD.HasRows Then
                            While (myRD.Read)
                                itemCount = myRD.Item("totCount")
                                totMRP = myRD.Item("totMRP")
                                totAmount = myRD.Item("totAmount")
                                totTrade = myRD.Item("totTrade")
                                totED = myRD.Item("totED")
                                totFree = myRD.Item("totFree")
                                totTax = myRD.Item("totTax")
                            End While
                        End If
                    End Using


                    ' Company discount example: idiscPercent 5, billRate 110, EDamt 10 and qty 2
                    ' add 5 × 100 × 2 × 0.01 = 10. The scheme discount below works the same way
                    ' with TradeDiscPercent.
                    cmpDiscPercent = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    schemeDiscPercent = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    ' totRel combines both discounts. Wherever it is printed it goes through
                    ' Math.Abs, so negative stored percentages still show as a positive discount.
                    totRel = cmpDiscPercent + schemeDiscPercent


                    ' Captions for the add and less lines are prefixed with 'Add ' and 'Less '. A
                    ' blank adjustment description falls back to 'Adjustment' a few lines below.
                    AddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    LessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    RemarksAdj = BsTran.Current("AdjDescription").ToString.Trim

                    AddDesc = IIf(AddDesc.Length > 0, AddDesc, "Add")
                    LessDesc = IIf(LessDesc.Length > 0, LessDesc, "Less")
                    RemarksAdj = IIf(RemarksAdj.Length > 0, RemarksAdj, "Adjustment")

                    ' seller is set only when BsTran has rows; otherwise the route part of the
                    ' header prints as ' [Route: ]'.
                    seller = BsItemLedger.Current("RouteName")


                    '25 Aug 2022
                    If (BsMaster IsNot Nothing AndAlso BsMaster.Count > 0) Then
                        ' The newest Receive or Journal entry for the same CrAccID (top(1),
                        ' ordered by journal_dt descending) supplies the footer's last-payment
                        ' text. An empty result keeps the defaults.
                        Using dtLastPayment As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If (dtLastPayment.Rows.Count > 0) Then
                                ' journal_dt goes through ToString and then CDate, so the round
                                ' trip relies on the current culture's date format.
                                lastPayDate = CDate(dtLastPayment.Rows(0).Item("journal_dt").ToString)
                                ' Val returns 0 for non-numeric or empty text, and a 0 here
                                ' suppresses the last-payment footer text.
                                lastPayAmt = Val(dtLastPayment.Rows(0).Item("dr_amt").ToString)
                                lastPayramarks = dtLastPayment.Rows(0).Item("journal_remarks").ToString
                            End If

                        End Using
                    End If
                End If
            End If


            ' GF1 is the body font for most cells. GFB1 is derived from it through Font2Font with
            ' 11 and is used only for the memo heading.
            Dim GF1 As New Font("Arial", 9, FontStyle.Regular)
            Dim GFB1 As Font = .Font2Font(GF1, 11)

            Dim MemoHead As Reports.tDocuTbl = .GetNew()
            With MemoHead
                .Text = "Memo No. " & voucher_id & "   GST INVOICE " & _
                "   Memo Date : " & journal_dt
                .Font = GFB1
                .Color = Color.DarkRed
                .Width = 500
                .Align = eHoriAlign.Center
            End With


            ' Cells 0 to 11 form both the column-heading row and every item row, in the order Qty,
            ' Free, Description, MFG, Batch, Exp, HSN, MRP, Rate, Dis%, GST, Amount. Their widths
            ' add up to 804.
            Dim CQ(13) As Reports.tDocuTbl
            For X As Integer = 0 To 13
                CQ(X) = .GetNew()
            Next

            With CQ(0)
                .Text = "Qty."
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 45
            End With

            With CQ(1)
                .Text = "Fr."
                .Font = GF1
                .Align = eHoriAlign.Right
                .Color = Color.DarkGoldenrod
                .Width = 40
            End With

            With CQ(2)
                .Text = "  Description"
                ' Description uses an 8-point Arial instead of GF1. The item loop reassigns this
                ' font on every row.
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.DarkGoldenrod
                .Width = 195
            End With

            With CQ(3)
                .Text = "MFG"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Width = 50
            End With

            With CQ(4)
                .Text = "Batch"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Width = 109
            End With

            With CQ(5)
                .Text = "Exp"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Width = 40
            End With

            With CQ(6)
                .Text = "HSN"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 50
            End With


            With CQ(7)
                .Text = "MRP"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 55
            End With

            With CQ(8)
                .Text = "Rate"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 55
            End With

            With CQ(9)
                .Text = "Dis%"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 40
            End With
            With CQ(10)
                .Text = "GST"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 35
            End With
            With CQ(11)
                .Text = "Amount"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With CQ(12)
                .Text = "Rem"
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 5
            End With
            With CQ(13)
                .Text = "H1"
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 1
            End With

            ' CD1 groups cells 0 to 11 into a row and serves as the source that GetClone copies
            ' into hedR.
            Dim CD1 = .GetNew()
            With CD1
                .Cols.Add(CQ(0))
                .Cols.Add(CQ(1))
                .Cols.Add(CQ(2))
                .Cols.Add(CQ(3))
                .Cols.Add(CQ(4))
                .Cols.Add(CQ(5))
                .Cols.Add(CQ(6))
                .Cols.Add(CQ(7))
                .Cols.Add(CQ(8))
                .Cols.Add(CQ(9))
                .Cols.Add(CQ(10))
                .Cols.Add(CQ(11))
            End With

            ' The header is laid out as paired rows: company details on the left at 400 wide, with
            ' type, route and party details on the right.
            Dim CompAloca = .GetNew()
            Dim CompAlocat = .GetNew()
            Dim GSTIN = .GetNew()
            Dim GSTDL = .GetNew()
            Dim CompName = .GetNew()
            Dim CompName1 = .GetNew()
            Dim CompAloca1 = .GetNew()
            Dim CompAlocat1 = .GetNew()
            Dim CompAloca11 = .GetNew()
            Dim CompAlocat11 = .GetNew()
            Dim GSTDL1 = .GetNew()
            Dim GSTDL11 = .GetNew()

            'Type Header      

            With CompName
                .Text = BusinessData.Options.Company.Name
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Red
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With CompName1
                .Text = Type1 & " [Route: " & seller & "]"
                .Font = New Font("Arial", 10.5, FontStyle.Bold)
                .Color = Color.Green
                .Align = eHoriAlign.Left
                .Width = 180
            End With

            With CompAloca
                .Cols.Add(CompName)
                .Cols.Add(CompName1)
            End With

            With CompAloca1
                .Text = BusinessData.Options.Company.Address1
                .Font = GF1
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With CompAlocat1
                .Text = Type11
                .Font = New Font("Arial", 9.5, FontStyle.Bold)
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With CompAlocat
                .Cols.Add(CompAloca1)
                .Cols.Add(CompAlocat1)
            End With

            With CompAloca11
                .Text = BusinessData.Options.Company.Address2
                .Font = GF1
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With CompAlocat11
                ' The party tax ID is labelled by its trimmed length: 15 characters prints 'GSTN
                ' :', 10 prints 'PAN :', and any other length prints 'GSTN : N/A'. The DL slot
                ' always shows the RegNo value held in VehicleID.
                If (Len(RetailerGST.ToString.Trim) = 15) Then
                    .Text = "GSTN : " & RetailerGST & " ::  DL : " & VehicleID
                ElseIf (Len(RetailerGST.ToString.Trim) = 10) Then
                    .Text = "PAN : " & RetailerGST & " ::  DL : " & VehicleID
                Else
                    .Text = "GSTN : N/A ::  DL : " & VehicleID
                End If

                .Font = GF1
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With GSTIN
                .Cols.Add(CompAloca11)
                .Cols.Add(CompAlocat11)
            End With

            With GSTDL1
                ' The company's own GSTN and DL number come from BusinessData.Options.Company. The
                ' right-hand cell shows the party's phone and state code from BsItemLedger.
                .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                .Font = GF1
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With GSTDL11
                .Text = "Contact No- " & Phone & "    State- " & state
                .Font = GF1
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With GSTDL
                .Cols.Add(GSTDL1)
                .Cols.Add(GSTDL11)
            End With

            ' Header rows are placed once with ToTable and then passed to ToRepeat in the same
            ' order, followed by the bold column-heading row.
            .ToTable(MemoHead, 0)
            .ToTable(CompAloca, 0)
            .ToTable(CompAlocat, 0)
            .ToTable(GSTIN, 0)
            .ToTable(GSTDL, 0)

            ' hedR is a clone of CD1. Its twelve cells are switched to a bold variant of GF1 and
            ' given a bottom border before it is added.
            Dim hedR As Reports.tDocuTbl = .GetClone(CD1)
            Dim NF1 As Font = .Font2Font(GF1, FontStyle.Bold)
            With hedR
                .Cols(0).Font = NF1
                .Cols(1).Font = NF1
                .Cols(2).Font = NF1
                .Cols(3).Font = NF1
                .Cols(4).Font = NF1
                .Cols(5).Font = NF1
                .Cols(6).Font = NF1
                .Cols(7).Font = NF1
                .Cols(8).Font = NF1
                .Cols(9).Font = NF1
                .Cols(10).Font = NF1
                .Cols(11).Font = NF1
            End With

            With hedR
                .Cols(0).CellBorder = eCellBorder.Bottom
                .Cols(1).CellBorder = eCellBorder.Bottom
                .Cols(2).CellBorder = eCellBorder.Bottom
                .Cols(3).CellBorder = eCellBorder.Bottom
                .Cols(4).CellBorder = eCellBorder.Bottom
                .Cols(5).CellBorder = eCellBorder.Bottom
                .Cols(6).CellBorder = eCellBorder.Bottom
                .Cols(7).CellBorder = eCellBorder.Bottom
                .Cols(8).CellBorder = eCellBorder.Bottom
                .Cols(9).CellBorder = eCellBorder.Bottom
                .Cols(10).CellBorder = eCellBorder.Bottom
                .Cols(11).CellBorder = eCellBorder.Bottom
            End With

            .ToTable(hedR, 0)

            .ToRepeat(MemoHead)
            .ToRepeat(CompAloca)
            .ToRepeat(CompAlocat)
            .ToRepeat(GSTIN)
            .ToRepeat(GSTDL)
            .ToRepeat(hedR)

            ' Each DataRow of the item ledger source yields one table row. The source must expose
            ' a Rows collection, as a DataTable does, and each row needs every column read below.
            For Each myRow As DataRow In BsItemLedger.DataSource.Rows
                Dim qty As String = .FormatDec(myRow.Item("qty"), 1)

                Dim freeQty As String = .FormatDec(myRow.Item("freeqty"), 1)

                ' The name is cut to its first 23 characters and indented by two spaces.
                Dim nm As String = "  " & Left(myRow.Item("nm").ToString, 23)
                Dim MFG As String
                ' MFG keeps at most its first four characters, so a seven-character code prints
                ' only its first four.
                If (Len(myRow.Item("MFG").ToString) > 4) Then
                    MFG = myRow.Item("MFG").ToString.Substring(0, 4)
                Else
                    MFG = myRow.Item("MFG").ToString
                End If
                ' Batch is trimmed and limited to 12 characters; HSN below is limited to 6.
                Dim mybatch As String = Left(myRow.Item("mybatch").ToString.Trim, 12)


                Dim expdt As String
                ' A blank expiry prints empty. Otherwise CDate must be able to convert it, and it
                ' is shown as month and two-digit year (MM/yy).
                If (myRow.Item("expdt").ToString = "") Then
                    expdt = ""
                Else
                    expdt = CDate(myRow.Item("expdt")).ToString("MM/yy")
                End If
                Dim HSN As String
                If (myRow.Item("HSN").ToString.Trim = "") Then
                    HSN = ""
                Else
                    HSN = Left(myRow.Item("hsn").ToString.Trim, 6)
                End If

                Dim MRP As String = .FormatDec((myRow.Item("mrpall")), 2)
                Dim RATE As String = .FormatDec((myRow.Item("billrate")), 2)
                ' Dis% adds the absolute trade and item discount percentages: tradediscpercent −2
                ' and idiscPercent 3 give 5, shown with one decimal.
                Dim DiscPercent As String = .FormatDec((Math.Abs(myRow!tradediscpercent) + Math.Abs(myRow!idiscPercent)), 1)
                Dim TaxPercent As String = .FormatDec((myRow.Item("taxpercent")), 0)
                Dim amount As String = .FormatDec((myRow.Item("NetAmt")), 2)
                Dim [rem] As String = myRow.Item("remarks").ToString.Trim
                Dim drugType As String = myRow.Item("DrugType").ToString.Trim


                ' CQ(2) and CQ(7) are shared by every row, so both branches assign a font on each
                ' pass. A row with remarks gets an underlined description and MRP, and the next
                ' row without remarks is reset to regular.
                If (Len([rem]) > 0) Then
                    CQ(2).Font = New Font("Arial", 8, FontStyle.Underline)
                    CQ(7).Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    CQ(2).Font = New Font("Arial", 8, FontStyle.Regular)
                    CQ(7).Font = New Font("Arial", 9, FontStyle.Regular)
                End If
                ' A non-empty DrugType appends its first two characters in brackets after the
                ' 23-character name. It also switches the description to bold, replacing the
                ' underline font set just above.
                If (Len(drugType) > 0) Then
                    nm = "  " & Left(myRow.Item("nm").ToString, 23) & "(" & Left(myRow.Item("DrugType").ToString, 2) & ")"
                    CQ(2).Font = New Font("Arial", 8, FontStyle.Bold)
                End If

                ' A new row object is built for each item from the same twelve CQ cells. Its cells
                ' then receive the item's text, black colour and decimal settings before ToTable.
                Dim CD2 = .GetNew()
                With CD2
                    .Cols.Add(CQ(0))
                    .Cols.Add(CQ(1))
                    .Cols.Add(CQ(2))
                    .Cols.Add(CQ(3))
                    .Cols.Add(CQ(4))
                    .Cols.Add(CQ(5))
                    .Cols.Add(CQ(6))
                    .Cols.Add(CQ(7)) 'MRP
                    .Cols.Add(CQ(8)) 'Rate
                    .Cols.Add(CQ(9)) 'Dis%
                    .Cols.Add(CQ(10))
                    .Cols.Add(CQ(11))

                End With

                With CD2
                    .Cols(0).Text = qty
                    .Cols(0).Color = Color.Black
                    .Cols(0).DecPlace = 1

                    .Cols(1).Text = freeQty
                    .Cols(1).Color = Color.Black
                    .Cols(1).DecPlace = 1


                    ' The Underline flag on the description and MRP cells follows the same remarks
                    ' test as the font choice above.
                    If (Len([rem]) > 0) Then
                        .Cols(2).Underline = True
                    Else
                        .Cols(2).Underline = False
                    End If
                    .Cols(2).Text = nm
                    .Cols(2).Color = Color.Black

                    .Cols(3).Text = MFG
                    .Cols(3).Color = Color.Black

                    .Cols(4).Text = mybatch
                    .Cols(4).Color = Color.Black
                    ' Batch is flagged SkipAsNumber, while the numeric columns get DecPlace
                    ' values: 1 for quantities and Dis%, 0 for HSN and GST.
                    .Cols(4).SkipAsNumber = True

                    .Cols(5).Text = expdt
                    .Cols(5).Color = Color.Black

                    .Cols(6).Text = HSN
                    .Cols(6).Color = Color.Black
                    .Cols(6).DecPlace = 0

                    If (Len([rem]) > 0) Then
                        .Cols(7).Underline = True
                    Else
                        .Cols(7).Underline = False
                    End If
                    .Cols(7).Text = MRP
                    .Cols(7).Color = Color.Black

                    'Rate
                    .Cols(8).Text = RATE
                    .Cols(8).Color = Color.Black

                    .Cols(9).Text = DiscPercent
                    .Cols(9).Color = Color.Black
                    .Cols(9).DecPlace = 1

                    .Cols(10).Text = TaxPercent
                    .Cols(10).Color = Color.Black
                    .Cols(10).DecPlace = 0


                    .Cols(11).Text = amount
                    .Cols(11).Color = Color.Black
                End With
                ' Each item row is added as soon as it is filled, so rows follow the order of the
                ' source's Rows collection.
                .ToTable(CD2, 0)
            Next

            ' The same eight cells serve first as the caption row ET51 and then as the value row
            ' ET51123, so captions and values share widths: 90 × 6 + 160 + 80 = 780.
            Dim ET0 = .GetNew()
            Dim ET1 = .GetNew()
            Dim ET2 = .GetNew()
            Dim ET3 = .GetNew()
            Dim ET4 = .GetNew()
            Dim ET6 = .GetNew()
            Dim ET9 = .GetNew()
            Dim ET91 = .GetNew()

            With ET0
                .Text = "Tot Items"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With ET1
                .Text = "Taxable Amt"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With ET2
                .Text = "Tot ED"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With ET3
                .Text = "Tot Free"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With ET4
                .Text = "Tot GST"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With ET6
                .Text = ""
                .Width = 90
            End With
            With ET9
                .Text = "Gross Total"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 160
            End With

            With ET91
                ' ET91 starts with totTrade but is overwritten with totAmount before ET51 is
                ' summarised. The caption row therefore ends with 'GROSS TOTAL' and the summed
                ' NetAmt.
                .Text = Rpt.FormatDec(totTrade, 2)
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim ET51 = .GetNew()
            With ET51
                .Cols.Add(ET0)
                .Cols.Add(ET1)
                .Cols.Add(ET2)
                .Cols.Add(ET3)
                .Cols.Add(ET4)
                .Cols.Add(ET6)
                .Cols.Add(ET9)
                .Cols.Add(ET91)
            End With

            With ET51
                ' Only the caption row gets a top border; the value row below sets all eight
                ' borders to None.
                .Cols(0).CellBorder = eCellBorder.Top
                .Cols(1).CellBorder = eCellBorder.Top
                .Cols(2).CellBorder = eCellBorder.Top
                .Cols(3).CellBorder = eCellBorder.Top
                .Cols(4).CellBorder = eCellBorder.Top
                .Cols(5).CellBorder = eCellBorder.Top
                .Cols(6).CellBorder = eCellBorder.Top
                .Cols(7).CellBorder = eCellBorder.Top
            End With

            ET0.Text = .GetCasing("Tot Items", eStrngCase.Upper)
            ET1.Text = .GetCasing("Taxable AMT", eStrngCase.Upper)

            ' Intra-state bills label the two tax columns CGST and SGST. When bRetLater is True,
            ' the first reads IGST and the second is blank.
            If (bRetLater = False) Then
                ET2.Text = "Tot CGST"
                ET3.Text = "Tot SGST"
            Else
                ET2.Text = "Tot IGST"
                ET3.Text = ""
            End If

            ET4.Text = "Tot GST"


            ET9.Text = .GetCasing("Gross Total", eStrngCase.Upper)
            ET91.Text = Rpt.FormatDec((totAmount), 2)

            .ToSummary(ET51)


            Dim ET51123 = .GetNew()
            With ET51123
                .Cols.Add(ET0)
                .Cols.Add(ET1)
                .Cols.Add(ET2)
                .Cols.Add(ET3)
                .Cols.Add(ET4)
                .Cols.Add(ET6)
                .Cols.Add(ET9)
                .Cols.Add(ET91)
            End With

            With ET51123
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With

            ' After ET51 has been summarised, the same cells take their values: item count, dr_amt
            ' as the taxable amount, and the tax split.
            ET0.Text = .FormatDec(itemCount, 0)
            ET0.Color = Color.Black
            ET1.Text = .FormatDec(dr_amt, 2)
            ET1.Color = Color.Black

            If (bRetLater = False) Then
                ' Intra-state tax is split evenly: totTax 180 prints 90.00 under CGST and 90.00
                ' under SGST, with 180.00 under Tot GST. For IGST the whole 180.00 goes in the
                ' first column.
                ET2.Text = .FormatDec((totTax / 2), 2)
                ET2.Color = Color.Black
                ET3.Text = .FormatDec((totTax / 2), 2)
                ET3.Color = Color.Black
            Else
                ET2.Text = .FormatDec((totTax), 2)
                ET2.Color = Color.Black
                ET3.Text = ""
                ET3.Color = Color.Black
            End If

            ET4.Text = .FormatDec((totTax), 2)
            ET4.Color = Color.Black


            ' The right end of the value row carries the add line: the upper-cased AddDesc in red
            ' and then AddAmt.
            ET9.Text = .GetCasing(AddDesc, eStrngCase.Upper)
            ET9.Color = Color.Red

            ET91.Text = .FormatDec(AddAmt, 2)
            ET91.Color = Color.Black

            .ToSummary(ET51123)


            ' The third summary row holds the free-goods value at MRP, the total discount and the
            ' less line. Its widths, 90 × 5 + 250 + 80 = 780, match the rows above.
            Dim ET52 = .GetNew()
            Dim ET71 = .GetNew()
            Dim ET101 = .GetNew()
            Dim ET81 = .GetNew()
            Dim ET91a = .GetNew()
            Dim ET111 = .GetNew()
            Dim ET112 = .GetNew()
            Dim ET121 = .GetNew()

            With ET52
                .Text = "Tot Free"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With ET71
                ' Inside this With block the leading dot binds to ET71, so FormatDec here is
                ' called on the cell object, not on Rpt. The same applies to ET91a, ET111 and
                ' ET112 and to the next row's cells.
                .Text = .FormatDec((totFree), 2)
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With ET81
                .Text = "Tot Discount"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With ET91a
                .Text = .FormatDec(Math.Abs(totRel), 2)
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With ET101
                .Text = "Tot Mrp"
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With ET111
                .Text = .GetCasing(LessDesc, eStrngCase.Upper)
                .Font = GF1
                .Color = Color.Red
                .Align = eHoriAlign.Right
                .Width = 250
            End With

            With ET112
                .Text = .FormatDec(LessAmt, 2)
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim ET511 = .GetNew()
            With ET511
                .Cols.Add(ET52)
                .Cols.Add(ET71)
                .Cols.Add(ET81)
                .Cols.Add(ET91a)
                .Cols.Add(ET101)
                .Cols.Add(ET111)
                .Cols.Add(ET112)
            End With

            .ToSummary(ET511)

            ' The fourth row holds the adjustment, the MRP total and the round-off: 270 + 90 + 90
            ' + 250 + 80 = 780. Some of its cells are first given discount and less texts; these
            ' are overwritten before ToSummary, so the later values are the ones in place when the
            ' row is submitted.
            Dim ET521 = .GetNew()
            Dim ET711 = .GetNew()
            Dim ET911 = .GetNew()
            Dim ET811 = .GetNew()
            Dim ET1011 = .GetNew()

            With ET521
                .Text = "Adjustment"
                .Font = GF1
                .Color = Color.Green
                .Align = eHoriAlign.Right
                .Width = 270
            End With

            With ET711
                .Text = .FormatDec(Math.Abs(totRel), 2)
                .Font = GF1
                .Color = Color.Red
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With ET811
                .Text = .FormatDec(totMRP, 2)
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With ET911
                .Text = .GetCasing(LessDesc, eStrngCase.Upper)
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 250
            End With
            With ET1011
                .Text = .FormatDec(LessAmt, 2)
                .Font = GF1
                .Color = Color.Red
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim ET5112 = .GetNew()
            With ET5112
                .Cols.Add(ET521)
                .Cols.Add(ET711)
                .Cols.Add(ET811)
                .Cols.Add(ET911)
                .Cols.Add(ET1011)
            End With

            ' The adjustment caption prints 'ADJUSTMENT' when AdjDescription was blank. adjAmt is
            ' formatted without Math.Abs, unlike totRel.
            ET521.Text = .GetCasing(RemarksAdj, eStrngCase.Upper)
            ET711.Text = .FormatDec(adjAmt, 2)
            ET711.Color = Color.Red
            ET811.Text = .FormatDec(totMRP, 2)
            ET811.Color = Color.Black
            ET911.Text = "Round Off"
            ET911.Color = Color.Orange
            ET1011.Text = .FormatDec(RoundOffAmt, 2)
            ET1011.Color = Color.Black

            .ToSummary(ET5112)

            ' ET81, used earlier as the 'Tot Discount' caption, becomes a 600-wide remarks cell
            ' for the net row. ET111 is narrowed from 250 to 100 below, so 600 + 100 + 80 still
            ' totals 780.
            With ET81
                .Text = ""
                .Font = GF1
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 600
            End With

            'Run or Write Memo Balance Due
            Dim RunResult As Decimal
            ' With PrintBalanceOnBill on, the remarks cell combines the party's NetBalance from
            ' AccLedgerList with the journal remarks. This path reads BsMaster.Current without a
            ' null check, so a master row is required when the option is set.
            If (ModuleMain1.oOPTION1.PrintBalanceOnBill) Then
                RunResult = 0
                RunResult = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                If (IsDBNull(RunResult)) Then
                Else
                    If (RunResult <> 0) Then
                        RunResult = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                    Else
                        RunResult = 0
                    End If
                End If
                ' Balance 0 with remarks shows only the remarks. A balance without remarks shows
                ' 'Last ledger Balance is' and the amount. Both present joins them with ' :: '.
                ' When both are empty, the cell stays blank.
                If (RunResult = 0 And Len(journal_remarks) > 0) Then
                    ET81.Text = journal_remarks
                ElseIf (Len(journal_remarks) = 0 And RunResult <> 0) Then
                    ET81.Text = "Last ledger Balance is " & .FormatDec(RunResult, 2).ToString
                ElseIf (RunResult <> 0 And Len(journal_remarks) > 0) Then
                    ET81.Text = "Last ledger Balance is " & .FormatDec(RunResult, 2).ToString & " :: " & journal_remarks
                End If
            Else
                ' With the option off, only the journal remarks are shown, or nothing.
                If (Len(journal_remarks) > 0) Then
                    ET81.Text = journal_remarks
                Else
                    ET81.Text = ""
                End If
            End If


            ' In the net row, GrossAmt from BsTran is shown bold in red under 'NETT (Round)',
            ' beside the remarks cell.
            ET111.Width = 100
            ET111.Text = "NETT (Round)"
            ET111.Color = Color.Green
            ET112.Text = .FormatDec(GrossAmt, 2)
            ET112.Bold = True
            ET112.Color = Color.Red

            Dim ET532 = .GetNew()
            With ET532
                .Cols.Add(ET81)
                .Cols.Add(ET111)
                .Cols.Add(ET112)
            End With

            .ToSummary(ET532)

            Dim ET91123 = .GetNew()
            Dim ET2A = .GetNew()
            Dim ET22Allie = .GetNew()

            With ET91123
                ' The amount in words is spelled from GrossAmt, the same figure printed as the net
                ' amount. The leading dot binds to ET91123 here.
                .Text = .NumSpell(Val(GrossAmt))
                .Font = GF1
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Left
                .Width = 445
            End With
            With ET2A
                .Text = "E. & O. E."
                .Font = GF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With
            With ET22Allie
                ' The signature cell shows 'For', the company name and five trailing spaces,
                ' right-aligned.
                .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Blue
                .Align = eHoriAlign.Right
            End With

            Dim ETSP92 = .GetNew()

            With ETSP92
                .Cols.Add(ET91123)
                .Cols.Add(ET2A)
                .Cols.Add(ET22Allie)
            End With

            .ToSummary(ETSP92)

            'Last Footer
            Dim ET91233 = .GetNew()
            With ET91233
                ' A non-empty billRemarks option takes priority. Otherwise a positive lastPayAmt
                ' prints the amount after RsSymbol, the date as dd-MM-yyyy and the payment
                ' remarks. Otherwise only the bracketed credit text is shown.
                If (Len(ModuleMain1.oOPTION1.billRemarks) > 0) Then
                    .Text = "[Powered by Hisab] :: " & ModuleMain1.oOPTION1.billRemarks
                Else
                    If (lastPayAmt > 0) Then
                        .Text = "[Powered by Hisab] :: Last payment received " & .RsSymbol.ToString & " " & lastPayAmt.ToString & "  Date : " & lastPayDate.ToString("dd-MM-yyyy") & " " & lastPayramarks
                    Else
                        .Text = "[Powered by Hisab]"
                    End If
                End If

                .Font = GF1
                .Color = Color.Red
                .Align = eHoriAlign.Left
                .Width = 700
            End With
            Dim ETSP923 = .GetNew()
            With ETSP923
                .Cols.Add(ET91233)
            End With
            .ToSummary(ETSP923)

            ' TableStop is called once, after the last ToSummary.
            .TableStop()

        End With

        Return vStatus


    End Function

End Class
End Namespace
