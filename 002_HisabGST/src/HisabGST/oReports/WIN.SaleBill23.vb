' Builds and prints an A5 landscape sale invoice for one journal entry. Header values come from
' the master binding source, the buyer's tax ID, state flag and registration number from the
' current item-ledger row, and the amounts from the transaction row. Item totals and the party's
' latest receipt are fetched with SQL queries keyed on the journal ID and the party account.
' Everything is laid into a WinTable in a fixed order: header rows (also registered to repeat), a
' bold heading row, one row per item, summary rows, then TableStop. Several cell objects are
' shared across rows and their text is rewritten between calls, so the order of assignments and
' ToSummary calls matters.
Imports HisabGST.ModuleMain1
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.Reports
Imports System.Data.SqlClient
Imports System.Math

Namespace HisabGST.oReports
Partial Public Class WIN

    ''' <summary>
    ''' journalID keys every itemtran query. BsItemLedger must be non-null with a current row,
    ''' because its buyer fields are read without checks and its underlying table supplies the item
    ''' lines.
    ''' </summary>
    Public Function SaleBill23(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus

        ' The result is set to NA here and is not reassigned later in this body, so callers
        ' receive NA whether or not the report is produced.
        SaleBill23 = eRepoStatus.NA
        ' Page settings are gathered before the WinTable is created because the table takes them
        ' in its constructor. They set the paper, margins, landscape orientation, automatic page
        ' numbering with the "Page :" prefix and a Y adjustment of 20, and closing the preview
        ' after printing.
        Dim r As New HisabSys.Reports.tPgSettings
        With r
            .SetPaper(.Papers.A5)
            .SetMargins(5, 0, 35, 35)
            .PageSettings.Landscape = True
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With
        Dim repo As New WinTable(r, 0, WinTable.eWaitWindType.WaitWind)

        With repo
            Dim invoiceTotal As Decimal = 0D
            Dim voucherID As String = ""
            Dim invoiceDate As String = ""
            Dim ChallanRemarks As String = ""
            ' When BsMaster is Nothing or empty, the total stays 0 and the voucher, date and
            ' remarks stay empty strings. Otherwise they come from its current row, with
            ' journal_dt formatted through Tools.DateAny for the memo line.
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    invoiceTotal = BsMaster.Current("dr_amt")
                    voucherID = BsMaster.Current("voucher_id")
                    invoiceDate = repo.Tools.DateAny(BsMaster.Current("journal_dt"))
                    ChallanRemarks = BsMaster.Current("journal_remarks").ToString
                End If
            End If
            Dim OtherState As Boolean = False
            Dim NetAmount, totAdd, totLess, RoundOffAmt, TCSamount As Decimal
            Dim ChallanScheme As String = ""
            Dim ChallanNo As String = ""
            Dim RegNo As String = ""
            Dim AddDesc As String = "Add"
            Dim LessDesc As String = "Less"
            Dim routeTxt As String = ""
            Dim AdjDesc As String = "Adjustment"
            Dim GSTname As String = ""
            Dim totAdj As Decimal = 0
            Dim totCount As Integer = 0
            Dim totMRP As Decimal
            Dim totED As Decimal
            Dim totFree As Decimal
            Dim totTax As Decimal
            Dim totTdisc As Decimal
            Dim totIdiscAmt As Decimal
            Dim totTradeDiscAmt As Decimal
            Dim totTrade As Decimal
            Dim totNetAmt As Decimal
            Dim PaymentDate As Date = Now
            Dim LastPayment As Decimal = 0D
            Dim RemarksPayment As String = ""
            ' These reads use BsItemLedger.Current with no guard. CrAcGSTN and RegNo pass through
            ' ToString, so a DBNull becomes an empty string, while OtherState must hold a value
            ' convertible to Boolean.
            GSTname = BsItemLedger.Current("CrAcGSTN").ToString
            OtherState = BsItemLedger.Current("OtherState")
            RegNo = BsItemLedger.Current("RegNo").ToString

            ' Transaction amounts, item totals, labels, route and the last-payment lookup are
            ' filled only when BsTran has a row. Otherwise net, add, less, adjustment and
            ' round-off print as zero, the Add/Less/Adjustment labels keep their defaults and the
            ' route is blank.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    NetAmount = BsTran.Current("GrossAmt")
                    totAdd = BsTran.Current("AddAmt")
                    totLess = BsTran.Current("LessAmt")
                    totAdj = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    ChallanScheme = BsTran.Current("T1")
                    ChallanNo = BsTran.Current("T11")
                    ' TCSamount is the only transaction column tested for DBNull. GrossAmt,
                    ' AddAmt, LessAmt, AdjAmt, RoundOffAmt, T1 and T11 are assigned directly, so
                    ' they must hold values.
                    If IsDBNull(BsTran.Current("TCSamount")) Then
                        TCSamount = 0D
                    Else
                        TCSamount = BsTran.Current("TCSamount")
                    End If
                    ' One aggregate over every itemtran row of the journal gives: item count, MRP
                    ' value of total quantity, net amount, billed value (billRate × qty), ED
                    ' value, MRP value of free quantity, and tax. With no GROUP BY it returns a
                    ' single row, so the loop below runs once. Example: lines of 10 and 5 units at
                    ' billRate 20 give totTrade 300.
                    Dim sqlTots As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree," _
                    & "SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString

                    ' Using disposes the reader when the block ends, including when a column
                    ' conversion inside the loop throws.
                    Using reader As SqlDataReader = oSQL.Run.Reader(sqlTots, eConnString.BussinessOrData)
                        If reader.HasRows Then
                            Do While reader.Read()
                                totCount = reader("totCount")
                                totMRP = reader("totMRP")
                                totNetAmt = reader("totAmount")
                                totTrade = reader("totTrade")
                                totED = reader("totED")
                                totFree = reader("totFree")
                                totTax = reader("totTax")
                            Loop
                        End If
                    End Using
                    ' Discounts are recomputed from percentages on the rate net of ED: percent ×
                    ' (billRate − EDamt) × qty × 0.01. Example: 10% with billRate 50, EDamt 5 and
                    ' qty 4 gives 10 × 45 × 4 × 0.01 = 18. Item and trade discounts are then added
                    ' into totTdisc.
                    totIdiscAmt = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    totTradeDiscAmt = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    totTdisc = totIdiscAmt + totTradeDiscAmt
                    ' Because the "Add " and "Less " prefixes are kept, those two strings are
                    ' never empty and the fallbacks below leave them as they are. A blank
                    ' AddDescription therefore yields "Add " with a trailing space. Only AdjDesc
                    ' can fall back to "Adjustment". Example: "Freight" becomes "Add Freight",
                    ' printed later as "ADD FREIGHT".
                    AddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    LessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    AdjDesc = BsTran.Current("AdjDescription").ToString.Trim
                    AddDesc = IIf(AddDesc.Length > 0, AddDesc, "Add")
                    LessDesc = IIf(LessDesc.Length > 0, LessDesc, "Less")
                    AdjDesc = IIf(AdjDesc.Length > 0, AdjDesc, "Adjustment")
                    ' The route is read inside the BsTran branch, so the header shows an empty
                    ' route when BsTran has no row.
                    routeTxt = BsItemLedger.Current("RouteName")

                    ' The newest Receive or Journal entry for the invoice party's CrAccID supplies
                    ' the footer's last-payment date, amount and remarks. If there is none,
                    ' LastPayment stays 0 and the footer omits payment details. journal_dt is
                    ' converted from its string form to Date implicitly, and dr_amt goes through
                    ' Val, which returns 0 for text that does not start with a number.
                    If BsMaster IsNot Nothing Then
                    Using tbLast As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" _
                                                        & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If tbLast.Rows.Count > 0 Then
                            PaymentDate = tbLast.Rows(0)("journal_dt").ToString
                            LastPayment = Val(tbLast.Rows(0)("dr_amt").ToString)
                            RemarksPayment = tbLast.Rows(0)("journal_remarks").ToString
                        End If
                    End Using
                    End If
                End If
            End If


            ' Arial 9 regular is the body font shared by most cells. cLine11 is derived from it
            ' through Font2Font with 11 and used only for the title row.
            Dim oFont11fs As New Font("Arial", 9, FontStyle.Regular)
            Dim cLine11 = repo.Font2Font(oFont11fs, 11)

            Dim trTax_Invoice As tDocuTbl = repo.GetNew
            With trTax_Invoice
                .Text = "TAX INVOICE"
                .Font = cLine11
                .Color = Color.Black
                .Width = 80
                .Align = HisabSys.eHoriAlign.Center
            End With

            ' These heading cell objects are also added to every item row below. Changing a width,
            ' alignment or font here therefore changes both the heading and the lines. The 13
            ' heading widths are 45, 35, 190, 50, 45, 90, 40, 60, 60, 35, 60, 80 and 5, totalling
            ' 795.
            Dim tb01Qty As tDocuTbl = repo.GetNew
            Dim tb02Fr_ As tDocuTbl = repo.GetNew
            Dim tb03Description As tDocuTbl = repo.GetNew
            Dim tb04HSN As tDocuTbl = repo.GetNew
            Dim tb05MFG As tDocuTbl = repo.GetNew
            Dim tb06Batch As tDocuTbl = repo.GetNew
            Dim tb07Exp As tDocuTbl = repo.GetNew
            Dim tb08MRP As tDocuTbl = repo.GetNew
            Dim tb09Rate As tDocuTbl = repo.GetNew
            Dim tb10GST As tDocuTbl = repo.GetNew
            Dim tb11Nett As tDocuTbl = repo.GetNew
            Dim tb12Amount As tDocuTbl = repo.GetNew
            Dim tb13Space As tDocuTbl = repo.GetNew
            Dim tb14H1 As tDocuTbl = repo.GetNew
            With tb01Qty
                .Text = "Qty."
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 45
            End With
            With tb02Fr_
                .Text = "Fr."
                .Font = oFont11fs
                .Align = eHoriAlign.Right
                .Color = Color.Black
                .Width = 35
            End With
            With tb03Description
                .Text = "  Description"
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.Black
                .Width = 190
            End With
            With tb04HSN
                .Text = "HSN"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 50
            End With
            With tb05MFG
                .Text = "MFG"
                .Font = oFont11fs
                .Color = Color.Black
                .Width = 45
            End With
            With tb06Batch
                .Text = "Batch"
                .Font = oFont11fs
                .Align = eHoriAlign.Left
                .Color = Color.Black
                .Width = 90
            End With
            With tb07Exp
                .Text = "Exp"
                .Font = oFont11fs
                .Width = 40
            End With
            With tb08MRP
                .Text = "MRP"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 60
            End With
            With tb09Rate
                .Text = "Rate"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 60
            End With
            With tb10GST
                .Text = "GST"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 35
            End With
            With tb11Nett
                .Text = "Nett"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 60
            End With
            With tb12Amount
                .Text = " Amount"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With
            With tb13Space
                .Text = ""
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 5
            End With
            With tb14H1
                .Text = "H1"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 10
            End With
            ' tr1 fixes the column order: 0 is Qty, 11 is Amount and 12 is the spacer. tr2 and the
            ' item rows address cells by these positions, so inserting a column here shifts every
            ' Cols(n) reference below.
            Dim tr1 As tDocuTbl = repo.GetNew
            With tr1
                .Cols.Add(tb01Qty)
                .Cols.Add(tb02Fr_)
                .Cols.Add(tb03Description)
                .Cols.Add(tb04HSN)
                .Cols.Add(tb05MFG)
                .Cols.Add(tb06Batch)
                .Cols.Add(tb07Exp)
                .Cols.Add(tb08MRP)
                .Cols.Add(tb09Rate)
                .Cols.Add(tb10GST)
                .Cols.Add(tb11Nett)
                .Cols.Add(tb12Amount)
                .Cols.Add(tb13Space)
            End With

            Dim tr0_line1 As tDocuTbl = repo.GetNew
            Dim tr1_line2 As tDocuTbl = repo.GetNew
            Dim tr1_line2A As tDocuTbl = repo.GetNew
            Dim tr1_line3 As tDocuTbl = repo.GetNew
            Dim tbline0 As tDocuTbl = repo.GetNew
            Dim tbline1 As tDocuTbl = repo.GetNew
            Dim tbline2 As tDocuTbl = repo.GetNew
            Dim tbline3 As tDocuTbl = repo.GetNew
            Dim tbline3a As tDocuTbl = repo.GetNew
            Dim tbline4 As tDocuTbl = repo.GetNew
            Dim tbline5 As tDocuTbl = repo.GetNew
            Dim tbline6 As tDocuTbl = repo.GetNew

            With tbline0
                .Text = HisabSys.BusinessData.Options.Company.Name
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With tbline1
                .Text = "Memo No. " & voucherID & "  Memo Date : " & invoiceDate
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tr0_line1
                .Cols.Add(tbline0)
                .Cols.Add(tbline1)
            End With

            With tbline2
                .Text = HisabSys.BusinessData.Options.Company.Address1
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With tbline3
                .Text = ChallanScheme
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With tr1_line2
                .Cols.Add(tbline2)
                .Cols.Add(tbline3)
            End With
            With tbline3a
                .Text = HisabSys.BusinessData.Options.Company.Address2
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With tbline4
                .Text = ChallanNo & " [Route : " & routeTxt & "]"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With tr1_line2A
                .Cols.Add(tbline3a)
                .Cols.Add(tbline4)
            End With
            With tbline5
                .Text = "GSTN : " & HisabSys.BusinessData.Options.Company.tin & "  DL : " & HisabSys.BusinessData.Options.Company.dl_no
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With tbline6
                ' The buyer ID is labelled by its trimmed length: 15 characters print as a GSTN
                ' (the GSTIN length), 10 as a PAN, and any other length as N/A. The value printed
                ' is the untrimmed string.
                If Len(GSTname.ToString.Trim) = 15 Then
                    .Text = "GSTN : " & GSTname & " ::  DL : " & RegNo
                ElseIf Len(GSTname.ToString.Trim) = 10 Then
                    .Text = "PAN : " & GSTname & " ::  DL : " & RegNo
                Else
                    .Text = "GSTN : N/A ::  DL : " & RegNo
                End If

                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With tr1_line3
                .Cols.Add(tbline5)
                .Cols.Add(tbline6)
            End With
            ' Header rows are written to the table and then passed to ToRepeat in the same order,
            ' followed by the bold heading row. A new header row needs both calls to appear
            ' alongside the others.
            repo.ToTable(trTax_Invoice, 0)
            repo.ToTable(tr0_line1, 0)
            repo.ToTable(tr1_line2, 0)
            repo.ToTable(tr1_line2A, 0)
            repo.ToTable(tr1_line3, 0)
            ' tr2 starts as a clone of tr1 and then gets the bold font and top-and-bottom borders
            ' on all 13 cells, indexes 0 to 12.
            Dim tr2 As tDocuTbl = repo.GetClone(tr1)
            Dim oFont11fsB As Font = repo.Font2Font(oFont11fs, FontStyle.Bold)
            With tr2
                .Cols(0).Font = oFont11fsB
                .Cols(1).Font = oFont11fsB
                .Cols(2).Font = oFont11fsB
                .Cols(3).Font = oFont11fsB
                .Cols(4).Font = oFont11fsB
                .Cols(5).Font = oFont11fsB
                .Cols(6).Font = oFont11fsB
                .Cols(7).Font = oFont11fsB
                .Cols(8).Font = oFont11fsB
                .Cols(9).Font = oFont11fsB
                .Cols(10).Font = oFont11fsB
                .Cols(11).Font = oFont11fsB
                .Cols(12).Font = oFont11fsB
            End With
            With tr2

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
                .Cols(12).CellBorder = eCellBorder.TopBottom
            End With
            repo.ToTable(tr2, 0)
            repo.ToRepeat(trTax_Invoice)
            repo.ToRepeat(tr0_line1)
            repo.ToRepeat(tr1_line2)
            repo.ToRepeat(tr1_line2A)
            repo.ToRepeat(tr1_line3)
            repo.ToRepeat(tr2)

            'content
            For Each r1 As DataRow In BsItemLedger.DataSource.Rows
                ' Rows are taken from the bound table directly, so a Filter or Sort set on the
                ' BindingSource does not change which lines print or their order. Paid and free
                ' quantities show one decimal place.
                Dim qty As String = repo.FormatDec(r1("qty"), 1)
                Dim FreeQty As String = repo.FormatDec(r1("freeqty"), 1)

                ' Text is cut to fit the fixed column widths: the description to 23 characters
                ' after two spaces, HSN to 6, MFG to 4 and batch to 11. "HSN" and "hsn" reach the
                ' same column because DataRow lookup by name ignores case when there is no exact
                ' match.
                Dim DespDescr As String = "  " & Left(r1("nm").ToString, 23)

                Dim HSN As String

                If r1("HSN").ToString.Trim = "" Then
                    HSN = ""
                Else
                    HSN = Left(r1("hsn").ToString.Trim, 6)
                End If

                Dim MFG As String
                If Len(r1("MFG").ToString) > 4 Then
                    MFG = r1("MFG").ToString.Substring(0, 4)
                Else
                    MFG = r1("MFG").ToString
                End If
                Dim Batch As String = Left(r1("mybatch").ToString.Trim, 11)
                Dim EXP As String

                ' Expiry prints as a two-digit month and two-digit year separated by a slash. An
                ' empty expdt leaves the cell blank, and any non-empty value must be convertible
                ' by CDate.
                If r1("expdt").ToString <> "" Then
                    EXP = CDate(r1("expdt")).ToString("MM/yy")
                Else
                    EXP = ""
                End If

                Dim MRP As String = repo.FormatDec(r1("mrpall"), 2)
                Dim Rate As String
                ' Rate spreads the gross amount over paid plus free units, so free goods lower the
                ' shown rate. Example: gross_amt 900 for qty 10 and freeqty 2 gives 900 / 12 =
                ' 75.00. A zero gross amount or a zero total quantity prints "0" instead of
                ' dividing.
                If r1("gross_amt") > 0 And r1("qty") + r1("freeqty") > 0 Then
                    Rate = repo.Tools.FormatDec(r1("gross_amt") / (r1("qty") + r1("freeqty")), 2)
                Else
                    Rate = "0"
                End If
                Dim GSTper As String = repo.FormatDec(r1("taxpercent"), 0)
                Dim Nett As String
                Dim NettRate As String
                ' NettRate uses the same divisor on NetAmt and fills the Nett column, while the
                ' whole NetAmt fills Amount. Example: NetAmt 945 over 12 units gives 78.75.
                If r1("NetAmt") > 0 And r1("qty") + r1("freeqty") > 0 Then
                    NettRate = repo.Tools.FormatDec(r1("NetAmt") / (r1("qty") + r1("freeqty")), 2)
                Else
                    NettRate = "0"
                End If
                Nett = repo.FormatDec(r1("NetAmt"), 2)

                Dim BatchRemarks As String = r1("remarks").ToString.Trim
                Dim DrugType As String = r1("DrugType").ToString.Trim


                ' tb03Description and tb08MRP are shared by every row, so their fonts are reset on
                ' each pass; underline or bold from one line would otherwise carry into the next.
                ' Lines with batch remarks get an underlined description and MRP.
                If Len(BatchRemarks) > 0 Then
                    tb03Description.Font = New Font("Arial", 8, FontStyle.Underline)
                    tb08MRP.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    tb03Description.Font = New Font("Arial", 8, FontStyle.Regular)
                    tb08MRP.Font = New Font("Arial", 9, FontStyle.Regular)
                End If

                ' A drug type replaces the description font with bold, which drops the underline
                ' font. It also shortens the name to 20 characters so the first two characters of
                ' the type fit in parentheses: 2 spaces + 20 + 4 gives 26 characters, against 25
                ' without a type.
                If Len(DrugType) > 0 Then
                    DespDescr = "  " & Left(r1("nm").ToString, 20) & "(" & Left(r1("DrugType").ToString, 2) & ")"
                    tb03Description.Font = New Font("Arial", 8, FontStyle.Bold)
                End If


                ' Each item row holds the first twelve heading cells in the same order, without
                ' the trailing spacer, so Cols(0) to Cols(11) map to Qty through Amount.
                Dim tr2_1 As tDocuTbl = repo.GetNew
                With tr2_1
                    .Cols.Add(tb01Qty)
                    .Cols.Add(tb02Fr_)
                    .Cols.Add(tb03Description)
                    .Cols.Add(tb04HSN)
                    .Cols.Add(tb05MFG)
                    .Cols.Add(tb06Batch)
                    .Cols.Add(tb07Exp)
                    .Cols.Add(tb08MRP)
                    .Cols.Add(tb09Rate)
                    .Cols.Add(tb10GST)
                    .Cols.Add(tb11Nett)
                    .Cols.Add(tb12Amount)
                End With

                With tr2_1
                    .Cols(0).Text = qty
                    .Cols(1).Text = FreeQty
                    .Cols(1).SkipAsNumber = True
                    .Cols(2).Text = DespDescr
                    .Cols(3).Text = HSN
                    .Cols(3).DecPlace = 0
                    .Cols(4).Text = MFG
                    .Cols(5).Text = Batch
                    .Cols(5).DecPlace = 0
                    .Cols(5).SkipAsNumber = True
                    .Cols(6).Text = EXP
                    ' The underline flag is set both ways on every pass, because the shared cells
                    ' would otherwise keep the previous line's value.
                    If Len(BatchRemarks) > 0 Then
                        .Cols(2).Underline = True
                        .Cols(7).Underline = True
                    Else
                        .Cols(2).Underline = False
                        .Cols(7).Underline = False
                    End If
                    .Cols(7).Text = MRP
                    .Cols(8).Text = Rate
                    .Cols(9).Text = GSTper
                    .Cols(9).DecPlace = 1
                    .Cols(10).Text = NettRate
                    .Cols(10).DecPlace = 2
                    .Cols(11).Text = Nett
                End With
                repo.ToTable(tr2_1, 0)
            Next
            ' Eight summary cells, widths 90 × 6, 160 and 80 (780 in all), serve first as the
            ' label row tr15 and then as the value row tr16. Their Text is rewritten after tr15 is
            ' queued, so ToSummary(tr15) must stay between the label assignments and the value
            ' assignments.
            Dim tb15Tots As tDocuTbl = repo.GetNew
            Dim tb16TaxAmt As tDocuTbl = repo.GetNew
            Dim tb17CGST As tDocuTbl = repo.GetNew
            Dim tb18SGST As tDocuTbl = repo.GetNew
            Dim tb19SGST As tDocuTbl = repo.GetNew
            Dim tb20Cess As tDocuTbl = repo.GetNew
            Dim tb21Discount As tDocuTbl = repo.GetNew
            Dim tb22NetAmount As tDocuTbl = repo.GetNew

            With tb15Tots
                .Text = "Tot Items"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb16TaxAmt
                .Text = "Taxable Amt"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb17CGST
                .Text = "Tot ED"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb18SGST
                .Text = "Tot Free"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb19SGST
                .Text = "Tot GST"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb20Cess
                .Text = ""
                .Width = 90
            End With
            With tb21Discount
                .Text = "Gross Total"
                .Align = eHoriAlign.Right
                .Width = 160
            End With
            With tb22NetAmount
                .Text = repo.FormatDec(totTrade, 2)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With
            Dim tr15 As tDocuTbl = repo.GetNew
            With tr15
                .Cols.Add(tb15Tots)
                .Cols.Add(tb16TaxAmt)
                .Cols.Add(tb17CGST)
                .Cols.Add(tb18SGST)
                .Cols.Add(tb19SGST)
                .Cols.Add(tb20Cess)
                .Cols.Add(tb21Discount)
                .Cols.Add(tb22NetAmount)
            End With

            With tr15
                .Cols(0).CellBorder = eCellBorder.Left
                .Cols(1).CellBorder = eCellBorder.Left
                .Cols(2).CellBorder = eCellBorder.Left
                .Cols(3).CellBorder = eCellBorder.Left
                .Cols(4).CellBorder = eCellBorder.Left
                .Cols(5).CellBorder = eCellBorder.Left
                .Cols(6).CellBorder = eCellBorder.Left
                .Cols(7).CellBorder = eCellBorder.Left
            End With
            ' These labels replace the placeholder texts set above. GetCasing uppercases them, so
            ' "Taxable AMT" becomes "TAXABLE AMT". The label row's last value is totNetAmt,
            ' replacing the totTrade text assigned earlier.
            tb15Tots.Text = repo.GetCasing("Tot Items", eStrngCase.Upper)
            tb16TaxAmt.Text = repo.GetCasing("Taxable AMT", eStrngCase.Upper)
            ' Same-state sales label two columns CGST and SGST. Other-state sales label the first
            ' IGST and leave the second blank.
            If OtherState = False Then
                tb17CGST.Text = "Tot CGST"
                tb18SGST.Text = "Tot SGST"
            Else
                tb17CGST.Text = "Tot IGST"
                tb18SGST.Text = ""
            End If
            tb19SGST.Text = "Tot GST"
            tb21Discount.Text = repo.GetCasing("Gross Total", eStrngCase.Upper)
            tb22NetAmount.Text = repo.FormatDec(totNetAmt, 2)


            repo.ToSummary(tr15)

            Dim tr16 As tDocuTbl = repo.GetNew
            With tr16
                .Cols.Add(tb15Tots)
                .Cols.Add(tb16TaxAmt)
                .Cols.Add(tb17CGST)
                .Cols.Add(tb18SGST)
                .Cols.Add(tb19SGST)
                .Cols.Add(tb20Cess)
                .Cols.Add(tb21Discount)
                .Cols.Add(tb22NetAmount)
            End With
            With tr16
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With
            ' The value row shows the item count with no decimals, the master dr_amt under
            ' Taxable, the tax split, and the Add description with totAdd. Example: totTax 180.50
            ' within the state prints 90.25 and 90.25, with 180.50 under Tot GST; for another
            ' state it prints 180.50 under IGST.
            tb15Tots.Text = repo.FormatDec(totCount, 0)
            tb16TaxAmt.Text = repo.FormatDec(invoiceTotal, 2)
            If OtherState = False Then
                tb17CGST.Text = repo.FormatDec(totTax / 2, 2)
                tb18SGST.Text = repo.FormatDec(totTax / 2, 2)
            Else
                tb17CGST.Text = repo.FormatDec(totTax, 2)
                tb18SGST.Text = ""
            End If
            tb19SGST.Text = repo.FormatDec(totTax, 2)
            tb21Discount.Text = repo.GetCasing(AddDesc, eStrngCase.Upper)
            tb22NetAmount.Text = repo.FormatDec(totAdd, 2)

            repo.ToSummary(tr16)

            ' The third summary row holds free goods at MRP, two spacers, a "Total MRP" caption,
            ' and the Less description with totLess. Widths 90 × 5, 250 and 80 place the caption
            ' at 360–450.
            Dim tb42TotFree As tDocuTbl = repo.GetNew
            Dim tb43Free As tDocuTbl = repo.GetNew
            Dim tb44Space As tDocuTbl = repo.GetNew
            Dim tb45Space As tDocuTbl = repo.GetNew
            Dim tb46TotMRP As tDocuTbl = repo.GetNew
            Dim tb47Less As tDocuTbl = repo.GetNew
            Dim tb48Amt As tDocuTbl = repo.GetNew
            Dim tb43A As tDocuTbl = repo.GetNew

            With tb42TotFree
                .Text = "Tot Free"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With tb43Free
                .Text = .FormatDec(totFree, 2)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With

            With tb44Space
                .Text = " "
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb45Space
                .Text = ""
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With tb46TotMRP
                .Text = "Total MRP"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb47Less
                .Text = .GetCasing(LessDesc, eStrngCase.Upper)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 250
            End With
            With tb48Amt
                .Text = .FormatDec(totLess, 2)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With
            Dim tr17 As tDocuTbl = repo.GetNew
            With tr17
                .Cols.Add(tb42TotFree)
                .Cols.Add(tb43Free)
                .Cols.Add(tb44Space)
                .Cols.Add(tb45Space)
                .Cols.Add(tb46TotMRP)
                .Cols.Add(tb47Less)
                .Cols.Add(tb48Amt)
            End With

            repo.ToSummary(tr17)

            Dim tb42A As tDocuTbl = repo.GetNew
            Dim tb44A As tDocuTbl = repo.GetNew
            Dim tb45A As tDocuTbl = repo.GetNew
            Dim tb48A As tDocuTbl = repo.GetNew
            ' tr17A is laid out to line up under tr17. The 270-wide adjustment label plus its
            ' 90-wide value put the MRP total at 360–450, directly under "Total MRP", and the
            ' 250-wide round-off label sits under the Less label.
            With tb42A
                .Text = "Adjustment"
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 270
            End With
            With tb43A
                .Text = .FormatDec(Math.Abs(totTdisc), 2)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With tb44A
                .Text = .FormatDec(totMRP, 2)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tb45A
                .Text = .GetCasing(LessDesc, eStrngCase.Upper)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 250
            End With
            With tb48A
                .Text = .FormatDec(totLess, 2)
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With
            Dim tr17A As tDocuTbl = repo.GetNew
            With tr17A
                .Cols.Add(tb42A)
                .Cols.Add(tb43A)
                .Cols.Add(tb44A)
                .Cols.Add(tb45A)
                .Cols.Add(tb48A)
            End With

            ' These are the texts tr17A carries into ToSummary: AdjDesc uppercased with totAdj,
            ' total MRP, and "Round Off" with RoundOffAmt. tb43A's earlier Abs(totTdisc) text is
            ' replaced by totAdj here.
            tb42A.Text = .GetCasing(AdjDesc, eStrngCase.Upper)
            tb43A.Text = .FormatDec(totAdj, 2)
            tb44A.Text = .FormatDec(totMRP, 2)
            tb45A.Text = "Round Off"
            tb48A.Text = .FormatDec(RoundOffAmt, 2)

            repo.ToSummary(tr17A)


            ' tb44Space, tb46TotMRP and tb47Less are reused for the net row once tr17 has been
            ' queued. The spacer widens to 600 to carry remarks or the balance note.
            tb44Space.Text = ""
            tb44Space.Font = oFont11fs
            tb44Space.Color = Color.Black
            tb44Space.Align = eHoriAlign.Left
            tb44Space.Width = 600

            ' With PrintBalanceOnBill set, the party's NetBalance from AccLedgerList is combined
            ' with the challan remarks. Remarks alone print when the balance is 0, the balance
            ' alone prints when there are no remarks, both are joined with " :: " otherwise, and
            ' the cell stays empty when both are missing. BsMaster must have a current row here,
            ' since CrAccID is read without a check.
            If ModuleMain1.oOPTION1.PrintBalanceOnBill Then
                Dim BalAcBeforeInv As Decimal = 0
                BalAcBeforeInv = CDec(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData))
                If IsDBNull(BalAcBeforeInv) Then
                Else
                    If BalAcBeforeInv <> 0 Then
                        BalAcBeforeInv = CDec(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData))
                    Else
                        BalAcBeforeInv = 0
                    End If
                End If
                If BalAcBeforeInv = 0 And Len(ChallanRemarks) > 0 Then
                    tb44Space.Text = ChallanRemarks
                ElseIf Len(ChallanRemarks) = 0 And BalAcBeforeInv <> 0 Then
                    tb44Space.Text = "Last ledger Balance is " & repo.FormatDec(BalAcBeforeInv, 2).ToString
                ElseIf BalAcBeforeInv <> 0 And Len(ChallanRemarks) > 0 Then
                    tb44Space.Text = "Last ledger Balance is " & repo.FormatDec(BalAcBeforeInv, 2).ToString & " :: " & ChallanRemarks
                End If
            Else
                ' Without the balance option, only the challan remarks can fill the cell.
                If Len(ChallanRemarks) > 0 Then
                    tb44Space.Text = ChallanRemarks
                Else
                    tb44Space.Text = ""
                End If
            End If

            ' The net row prints NetAmount, taken from the transaction's GrossAmt column, in bold
            ' under the caption "NETT (Round)".
            tb46TotMRP.Width = 100
            tb46TotMRP.Text = "NETT (Round)"
            tb47Less.Text = repo.FormatDec(NetAmount, 2)
            tb47Less.Bold = True

            Dim tr18 As tDocuTbl = repo.GetNew
            With tr18
                .Cols.Add(tb44Space)
                .Cols.Add(tb46TotMRP)
                .Cols.Add(tb47Less)
            End With
            repo.ToSummary(tr18)



            Dim tb49Words = repo.GetNew
            Dim tb50Words = repo.GetNew
            Dim tb51Words = repo.GetNew
            With tb49Words
                ' NumSpell receives NetAmount through Val. The row closes with a "For" line naming
                ' the company and padded with five trailing spaces.
                .Text = .NumSpell(Val(NetAmount))
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 445
            End With
            With tb50Words
                .Text = "E. & O. E."
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With
            With tb51Words
                .Text = "For " & HisabSys.BusinessData.Options.Company.Name & Space(5)
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Right
            End With
            Dim tr18a = repo.GetNew
            With tr18a
                .Cols.Add(tb49Words)
                .Cols.Add(tb50Words)
                .Cols.Add(tb51Words)
            End With
            repo.ToSummary(tr18a)

            Dim tbPaymentRemarks = repo.GetNew
            With tbPaymentRemarks
                ' A non-empty billRemarks option takes precedence over the payment note.
                ' LastPayment can exceed 0 only when the last-payment lookup found a row, so the
                ' printed date comes from that row and not from the Now default. The date shows as
                ' day-month-four-digit year.
                If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                    .Text = "[Powered by Hisab] :: " & ModuleMain1.oOPTION1.billRemarks
                Else
                    If LastPayment > 0 Then
                        .Text = "[Powered by Hisab] :: Last payment received " & .RsSymbol.ToString & " " & LastPayment.ToString _
                            & "  Date : " & PaymentDate.ToString("dd-MM-yyyy") & " " & RemarksPayment
                    Else
                        .Text = "[Powered by Hisab]"
                    End If

                End If
                .Font = oFont11fs
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 700
            End With
            Dim trPaymentRemarks = repo.GetNew
            With trPaymentRemarks
                .Cols.Add(tbPaymentRemarks)
            End With
            repo.ToSummary(trPaymentRemarks)

            ' TableStop ends the table build, so every ToTable and ToSummary call must come before
            ' it.
            repo.TableStop()
        End With

    End Function

End Class
End Namespace
