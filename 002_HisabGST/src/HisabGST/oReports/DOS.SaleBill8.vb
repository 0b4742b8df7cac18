' Builds a fixed-pitch text sale memo, titled "APPROVAL SLIP", for one journal entry, using the
' Reports DosTable engine. Header values come from the current rows of the master and transaction
' binding sources. Item counts, totals and discounts come from aggregate queries on itemtran
' filtered by journalID, and the ledger balance from a query keyed by the master's CrAccID. Title
' and column-header rows are written once with ToTable and registered again with ToRepeat. One
' reused row template is then refilled and written for each item ledger row, summary rows follow
' through ToSummaryBand, and TableStop closes the table.
Imports HisabSys
Namespace HisabGST.oReports
Partial Public Class DOS
    ''' <summary>
    ''' journalID names the table and filters every itemtran query. BsMaster and BsTran are read
    ''' only at their Current row. BsItemLedger is read at Current for state, licence and GSTN, and
    ''' its DataSource is also walked late-bound as a table, one printed line per DataRow.
    ''' </summary>
    Public Sub SaleBill8(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource)
        Try
            Dim xStatus As eRepoStatus = eRepoStatus.NA
            Dim o As New Reports.tPgSettings                   'page info
            With o
                ' Top margin is 0 and the other three are 20. Automatic page numbering is
                ' configured with a prefix and bottom-right alignment, but SwithOn = False leaves
                ' it off.
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With

            ' The table runs at 12 characters per inch. Most rows below set first SetColumnAttribs
            ' arguments that add up to 95, so widening one column needs a matching cut elsewhere
            ' to keep rows aligned.
            Dim d As New Reports.DosTable(journalID.ToString, o, eDotPitch.CPI12)
            With d
                .ShowMarginBoundsInPreview = True

                ' Every title row, and the column-header row, is cloned from this template, so
                ' they start from the same default attributes.
                Dim tmp As Reports.tDosTbl = .GetNew        'this prototype is used for lines 
                tmp.Text = "Row Template"

                ' SkipFullCompress and Bold keep the title from being compressed along with the
                ' body text.
                Dim tTitle1 As Reports.tDosTbl = .GetClone(tmp, "   APPROVAL SLIP") : With tTitle1
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Bold
                    .SkipFullCompress = True
                End With

                Dim Is_OtherState As Boolean = False


                Dim Amt_MemoAmt As Decimal = 0D
                Dim Txt_Memo As String = ""
                Dim Txt_Date As String = ""
                Dim Txt_DueDate As String = ""
                Dim DueDays As Integer = 0


                ' Due days come from accDetails.N1 for the credit account. Convert.ToString turns
                ' a missing or DBNull result into an empty string, and Val of that gives 0, so an
                ' account without a value gets a due date equal to the memo date.
                DueDays = Val(Convert.ToString(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))

                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        Amt_MemoAmt = BsMaster.Current("dr_amt")
                        Txt_Memo = BsMaster.Current("voucher_id")
                        Txt_Date = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        ' Due date is journal_dt plus DueDays, e.g. a memo dated 10 Jan with N1 =
                        ' 30 shows Due 9 Feb.
                        Txt_DueDate = .Tools.DateAny(DateAdd(DateInterval.Day, DueDays, BsMaster.Current("journal_dt")))
                    End If
                End If

                Dim party_licence As String = ""
                Dim party_gstn As String = ""

                Dim BilledAmt As Decimal = 0D
                Dim AddFullAmt As Decimal = 0D
                Dim LessFullAmt As Decimal = 0D
                Dim TotalRndOff As Decimal = 0D

                Dim txt_Party As String = ""
                Dim txt_Add As String = ""

                Dim Ldgr_Count As Integer = 0
                Dim Ldgr_TotMrp As Decimal = 0D
                Dim Ldgr_TotTrade As Decimal = 0D
                Dim Ldgr_TotED As Decimal = 0D
                Dim Ldgr_TotFree As Decimal = 0D
                Dim DiscFullAmt As Decimal = 0D
                Dim Ldgr_TotCS As Decimal = 0D
                Dim Ldgr_TotDisc As Decimal = 0D
                Dim Ldgr_TotTax As Decimal = 0D
                Dim NettAmt As Decimal = 0D

                ' OtherState decides later whether tax is shown as one IGST figure or split into
                ' CGST and SGST halves.
                Is_OtherState = BsItemLedger.Current("OtherState")
                party_licence = BsItemLedger.Current("RegNo").ToString

                ' Aggregates without GROUP BY give one row for the whole journal. totMRP
                ' multiplies by totqty while totTrade uses qty, and totFree values free quantity
                ' at MRP.
                Dim selQry As String = "SELECT COUNT(ItemID) as totCount," &
                    "SUM(mrpall*totqty) as totMRP," &
                    "SUM(NetAmt) as totAmount," &
                    "SUM(billRate*qty) as totTrade," &
                    "SUM(EDamt*qty) as totED," &
                    "SUM(mrpall*freeqty) as totFree," &
                    "SUM(TaxAmt) as totTax" &
                    " FROM itemtran WHERE journalID = " & journalID.ToString

                Using dr As SqlClient.SqlDataReader = HisabSys.DataMaster.oSQL.Run.Reader(selQry)
                    ' With a single aggregate row the loop body runs once; the variables keep
                    ' their zero defaults if no row comes back.
                    If dr.HasRows Then
                        While dr.Read
                            Ldgr_Count = dr("totCount")
                            Ldgr_TotMrp = dr("totMRP")
                            NettAmt = dr("totAmount")
                            Ldgr_TotTrade = dr("totTrade")
                            Ldgr_TotED = dr("totED")
                            Ldgr_TotFree = dr("totFree")
                            Ldgr_TotTax = dr("totTax")
                        End While
                    End If
                End Using

                '-------------------discount 

                DiscFullAmt = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                ' Both discounts use percent × (billRate − EDamt) × qty / 100, so EDamt is taken
                ' off before discounting; e.g. idiscPercent 5, billRate 110, EDamt 10, qty 3 gives
                ' 5 × 100 × 3 × 0.01 = 15. Trade discount uses TradeDiscPercent the same way.
                Ldgr_TotCS = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                ' The combined discount is stored positive and printed negated in the summary.
                Ldgr_TotDisc = DiscFullAmt + Ldgr_TotCS


                Dim Add_Description As String = "Add"
                Dim Lss_Description As String = "Less"
                Dim AdjDescription As String = ""
                Dim RouteName As String = ""
                Dim LastRemark As String = ""

                Dim AdjTotalAmt As Decimal = 0D
                Dim lastPymtDate As Date = Now
                Dim lastPymtAmount As Decimal = 0D
                Dim lastPymtRemark As String = ""

                ' When BsTran is missing or empty, the amounts stay 0, the labels stay
                ' "Add"/"Less" and the adjustment label stays blank.
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        BilledAmt = BsTran.Current("GrossAmt")
                        AddFullAmt = BsTran.Current("AddAmt")
                        LessFullAmt = BsTran.Current("LessAmt")
                        TotalRndOff = BsTran.Current("RoundOffAmt")

                        txt_Party = BsTran.Current("T1")
                        txt_Add = BsTran.Current("T11")

                        ' The prefix is added before trimming is checked, so a blank
                        ' AddDescription yields "Add " with a trailing space.
                        Add_Description = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        Lss_Description = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        AdjDescription = BsTran.Current("AdjDescription").ToString.Trim

                        Add_Description = IIf(Add_Description.Length > 0, Add_Description, "Add")
                        Lss_Description = IIf(Lss_Description.Length > 0, Lss_Description, "Less")
                        ' A blank adjustment description prints as "Adjustment".
                        AdjDescription = IIf(AdjDescription.Length > 0, AdjDescription, "Adjustment")
                        AdjTotalAmt = BsTran.Current("AdjAmt")

                        RouteName = BsItemLedger.Current("RouteName")
                        LastRemark = BsMaster.Current("journal_remarks")

                        ' Picks the newest Receive or Journal entry for the same credit account by
                        ' journal_dt. If there is none, the last-payment fields keep their
                        ' defaults of now, 0 and blank.
                        Using dt As DataTable = HisabSys.DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                            If dt.Rows.Count > 0 Then
                                lastPymtDate = dt.Rows(0)("journal_dt").ToString
                                lastPymtAmount = Val(dt.Rows(0)("dr_amt").ToString)
                                lastPymtRemark = dt.Rows(0)("journal_remarks").ToString
                            End If
                        End Using
                    End If
                End If
                Dim BatchNo As String = ""

                ' BatchNo holds the party's GSTN from CrAcGSTN, not a batch number; its trimmed
                ' length picks the label on the fourth title row.
                BatchNo = BsItemLedger.Current("CrAcGSTN").ToString

                With d


                    ' Second title row: two bold left-aligned columns carrying the memo number and
                    ' the memo date with its due date.
                    Dim tTitle2 As Reports.tDosTbl = .GetClone(tmp, "TITLE2") : With tTitle2

                        ' Each column is a fresh clone of the template, so attributes set here do
                        ' not leak into tmp or other rows.
                        Dim cN As Reports.tDosTbl = d.GetClone(tmp) : Dim cD As Reports.tDosTbl = d.GetClone(tmp)

                        With .Cols
                            .Add(cN) : .Add(cD)
                            .Item(0).SetColumnAttribs(35, False, 1)
                            .Item(1).SetColumnAttribs(55, False, 1)

                            .Item(0).EscCode = eEscPrint.Bold
                            .Item(1).EscCode = eEscPrint.Bold

                            .Item(0).Align = eHoriAlign.Left
                            .Item(1).Align = eHoriAlign.Left

                            .Item(0).Text = "Memo No: " & Txt_Memo
                            .Item(1).Text = " Date:" & Txt_Date & " [Due:" & Txt_DueDate & "]"
                        End With


                    End With


                    ' Third title row: customer name with route in brackets on the left, address
                    ' on the right, widths 45 + 50 = 95.
                    Dim tTitle3 As Reports.tDosTbl = .GetClone(tmp, "TITLE3") : With tTitle3

                        Dim cN As Reports.tDosTbl = d.GetClone(tmp) : Dim cD As Reports.tDosTbl = d.GetClone(tmp)

                        With .Cols
                            .Add(cN) : .Add(cD)
                            .Item(0).SetColumnAttribs(45, False, 1) : .Item(1).SetColumnAttribs(50, False, 1)
                            .Item(0).EscCode = eEscPrint.Normal : .Item(1).EscCode = eEscPrint.Normal
                            .Item(1).Align = eHoriAlign.Left
                            .Item(0).Text = "Customer: " & txt_Party & " [" & RouteName & "]" : .Item(1).Text = "Address : " & txt_Add
                        End With
                    End With


                    ' Cloned from tTitle3, so it inherits both columns and their widths. A
                    ' 15-character value is labelled GSTN and a 10-character value PAN; any other
                    ' length prints N/A.
                    Dim tTitle4 As Reports.tDosTbl = .GetClone(tTitle3, "TITLE4") : With tTitle4
                        If Len(BatchNo.ToString.Trim) = 15 Then  'this is GSTN bill
                            .Cols(0).Text = "GSTN: " & BatchNo & "  DL: " & party_licence  'Customer GSTN No
                        ElseIf Len(BatchNo.ToString.Trim) = 10 Then   'this is PAN bill
                            .Cols(0).Text = "PAN : " & BatchNo & "  DL: " & party_licence
                        Else
                            .Cols(0).Text = "GSTN: N/A  DL: " & party_licence
                        End If
                        .Cols(0).Text = "Address : " & txt_Add
                        ' The right column is cleared so the inherited address text does not print
                        ' twice.
                        .Cols(1).Text = ""
                    End With

                    ' Title rows are written to the table once here, in order, before the column
                    ' headings.
                    .ToTable(tTitle1)
                    .ToTable(tTitle2)
                    .ToTable(tTitle3)
                    .ToTable(tTitle4)

                    Dim Head_Qty As String = "Qty"
                    Dim Head_Free As String = "Fr."
                    Dim Head_ItemName As String = "Description & Pack"
                    Dim Head_MfgDate As String = "MFG"
                    Dim Head_ExpDate As String = "Exp"
                    Dim Head_Batch As String = "Batch"
                    Dim Head_HSN As String = "HSN"
                    Dim Head_MRP As String = "MRP"
                    Dim Head_Rate As String = "Rate"
                    Dim Head_Disc As String = "DISC"
                    Dim Head_TAX As String = "GST"
                    Dim Head_Nett As String = "Nett"
                    Dim Head_Amt As String = "Amount"

                    ' GetLine gives a horizontal rule row; the same object is written above and
                    ' below the heading row.
                    Dim tTblLine1 As Reports.tDosTbl = .GetLine() 'horizontal line
                    Dim tTblRowAdd As Reports.tDosTbl = .GetClone(tmp)
                    With tTblRowAdd
                        ' Thirteen columns: quantity, free, name, MFG, expiry, batch, HSN, MRP,
                        ' rate, discount, GST %, per-unit nett and amount.
                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        ' Widths 6+5+19+4+6+9+5+8+8+6+4+7+8 = 95. The second argument is True for
                        ' the numeric columns and False for name, MFG and batch.
                        .Cols(0).SetColumnAttribs(6, True, 1) : .Cols(1).SetColumnAttribs(5, True, 1) : .Cols(2).SetColumnAttribs(19, False, 1) : .Cols(3).SetColumnAttribs(4, False, 1)
                        .Cols(4).SetColumnAttribs(6, True, 1) : .Cols(5).SetColumnAttribs(9, False, 1) : .Cols(6).SetColumnAttribs(5, True, 1) : .Cols(7).SetColumnAttribs(8, True, 1)
                        .Cols(8).SetColumnAttribs(8, True, 1) : .Cols(9).SetColumnAttribs(6, True, 1) : .Cols(10).SetColumnAttribs(4, True, 1) : .Cols(11).SetColumnAttribs(7, True, 1)
                        .Cols(12).SetColumnAttribs(8, True, 1)

                        ' The Head_ variables hold heading text here and are reused inside the
                        ' loop for each item's values.
                        .Cols(0).Text = Head_Qty
                        .Cols(1).Text = Head_Free
                        .Cols(2).Text = Head_ItemName
                        .Cols(3).Text = Head_MfgDate
                        .Cols(4).Text = Head_ExpDate
                        .Cols(5).Text = Head_Batch
                        .Cols(6).Text = Head_HSN
                        .Cols(7).Text = Head_MRP
                        .Cols(8).Text = Head_Rate
                        .Cols(9).Text = Head_Disc
                        .Cols(10).Text = Head_TAX
                        .Cols(11).Text = Head_Nett
                        .Cols(12).Text = Head_Amt
                    End With
                    ' Rule, heading row, rule.
                    .ToTable(tTblLine1)
                    .ToTable(tTblRowAdd)
                    .ToTable(tTblLine1)
                    '==================
                    .ToRepeat(tTitle1)
                    ' The same seven rows are registered with ToRepeat in the order they were
                    ' first written.
                    .ToRepeat(tTitle2)
                    .ToRepeat(tTitle3)
                    .ToRepeat(tTitle4)
                    .ToRepeat(tTblLine1)
                    .ToRepeat(tTblRowAdd)
                    .ToRepeat(tTblLine1)

                    Dim SrNoAt As Integer = 0

                    ' One shared row object is refilled and written for every item row, so every
                    ' column it prints must be set on each pass.
                    For Each dr As DataRow In BsItemLedger.DataSource.Rows
                        ' Items with a remark get bold name and MRP. The else branch resets both
                        ' columns because the template carries the previous item's style forward.
                        If Len(dr("remarks").ToString.Trim) > 0 Then
                            tTblRowAdd.Cols(2).EscCode = eEscPrint.Bold
                            tTblRowAdd.Cols(7).EscCode = eEscPrint.Bold
                        Else
                            tTblRowAdd.Cols(2).EscCode = eEscPrint.Normal
                            tTblRowAdd.Cols(7).EscCode = eEscPrint.Normal
                        End If
                        ' MFG values longer than 4 characters are cut to their first 3, e.g.
                        ' "ABCDE" becomes "ABC"; values of 4 or fewer print whole.
                        If Len(dr("MFG").ToString) > 4 Then
                            Head_MfgDate = dr("MFG").ToString.Substring(0, 3)
                        Else
                            Head_MfgDate = dr("MFG").ToString
                        End If

                        ' Only the last 8 characters of the batch are kept, e.g. "AB12345678"
                        ' prints "12345678".
                        Head_Batch = Right(dr("mybatch").ToString, 8)
                        ' A non-blank expiry prints as month/two-digit year, e.g. 31 Mar 2025
                        ' gives "03/25"; blank stays blank.
                        If dr("expdt").ToString <> "" Then Head_ExpDate = CDate(dr("expdt")).ToString("MM/yy") Else Head_ExpDate = ""

                        ' Names over 18 characters are cut to 18 to fit the 19-wide column.
                        If Len(dr("nm").ToString) > 18 Then

                            Head_ItemName = dr("nm").ToString.Substring(0, 18)
                        Else
                            Head_ItemName = dr("nm").ToString
                        End If
                        Head_Qty = .Tools.FormatDec(dr("qty"), 1)
                        ' Free quantity is left blank instead of printing zero.
                        If dr("freeqty") > 0 Then
                            Head_Free = .Tools.FormatDec(dr("freeqty"), 1)
                        Else
                            Head_Free = ""
                        End If



                        ' HSN codes longer than 4 characters print only their first 4.
                        If Len(dr("hsn").ToString.Trim) > 4 Then
                            Head_HSN = dr("hsn").ToString.Substring(0, 4)
                        Else
                            Head_HSN = dr("hsn").ToString
                        End If

                        Head_MRP = .Tools.FormatDec(dr("mrpall"), 2)
                        Head_Rate = .Tools.FormatDec(dr("billrate"), 2)
                        ' Trade and item discount percents are summed and shown negative, e.g. 2
                        ' and 3 print as -5.00.
                        Head_Disc = .Tools.FormatDec((dr("tradediscpercent") + dr("idiscPercent")) * -1, 2)
                        Head_TAX = .Tools.FormatDec(dr("taxpercent"), 0)
                        ' Per-unit nett spreads NetAmt over paid and free quantity, e.g. 300 / (10
                        ' + 2) = 25.00. The guard avoids dividing by zero and prints "0" for
                        ' non-positive amounts.
                        If dr("NetAmt") > 0 And (dr("qty") + dr("freeqty")) > 0 Then
                            Head_Nett = .Tools.FormatDec(((dr("NetAmt")) / (dr("qty") + dr("freeqty"))), 2)
                        Else
                            Head_Nett = "0"
                        End If
                        Head_Amt = .Tools.FormatDec(dr("NetAmt"), 2)


                        With tTblRowAdd
                            .Cols(0).Text = Head_Qty
                            .Cols(1).Text = Head_Free
                            .Cols(2).Text = Head_ItemName
                            .Cols(3).Text = Head_MfgDate
                            .Cols(4).Text = Head_ExpDate
                            .Cols(5).Text = Head_Batch
                            .Cols(6).Text = Head_HSN
                            .Cols(7).Text = Head_MRP
                            .Cols(8).Text = Head_Rate
                            .Cols(9).Text = Head_Disc
                            .Cols(10).Text = Head_TAX
                            .Cols(11).Text = Head_Nett
                            .Cols(12).Text = Head_Amt
                        End With
                        .ToTable(tTblRowAdd)
                    Next

                    ' The summary band starts with a horizontal rule under the last item.
                    .ToSummaryBand(.GetLine()) 'horizontal line


                    ' Seven-column summary grid, widths 10×5 + 35 + 10 = 95. It is written twice:
                    ' first with labels, then refilled with values.
                    Dim tTblTotBillAmount As Reports.tDosTbl = .GetNew

                    With tTblTotBillAmount

                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(10, True, 1) : .Cols(1).SetColumnAttribs(10, True, 1) : .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(10, True, 1) : .Cols(4).SetColumnAttribs(10, True, 1) : .Cols(5).SetColumnAttribs(35, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)

                        .Cols(0).Text = "TotalItem" : .Cols(1).Text = "Taxable"
                        ' The label row follows OtherState: CGST/SGST/GST within the state, a
                        ' single IGST otherwise.
                        If Is_OtherState = False Then
                            .Cols(2).Text = "CGST" : .Cols(3).Text = "SGST" : .Cols(4).Text = "GST"
                        Else
                            .Cols(2).Text = "IGST" : .Cols(3).Text = "" : .Cols(4).Text = ""
                        End If
                        ' The first row already carries the item total NetAmt at the right.
                        .Cols(5).Text = "Amount" : .Cols(6).Text = .FormatDec(NettAmt, 2)
                    End With

                    .ToSummaryBand(tTblTotBillAmount)

                    With tTblTotBillAmount
                        .Cols(0).Text = .FormatDec(Ldgr_Count, 0)
                        ' Taxable shows the master's dr_amt, not a sum of the items.
                        .Cols(1).Text = .FormatDec(Amt_MemoAmt, 2)
                        If Is_OtherState = False Then
                            ' Within the state, total tax is halved, e.g. 180 gives CGST 90, SGST
                            ' 90, GST 180; other-state puts all 180 under IGST.
                            .Cols(2).Text = .FormatDec(Ldgr_TotTax / 2, 2)

                            .Cols(3).Text = .FormatDec(Ldgr_TotTax / 2, 2)
                            .Cols(4).Text = .FormatDec(Ldgr_TotTax, 2)
                        Else
                            .Cols(2).Text = .FormatDec(Ldgr_TotTax, 2)

                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        End If
                        ' The value row's right-hand pair carries the Add description and amount.
                        .Cols(5).Text = Add_Description : .Cols(6).Text = .FormatDec(AddFullAmt, 2)
                    End With

                    '---------------------------------second line
                    .ToSummaryBand(tTblTotBillAmount)

                    Dim tTblTotTax As Reports.tDosTbl = .GetNew

                    With tTblTotTax

                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(20, True, 1) : .Cols(1).SetColumnAttribs(10, True, 1) : .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(10, True, 1) : .Cols(4).SetColumnAttribs(10, True, 1) : .Cols(5).SetColumnAttribs(25, True, 1)
                        .Cols(6).SetColumnAttribs(10, True, 1)

                        ' The "Tot MRP" label closes this row and its value prints on the next
                        ' row: both columns start at offset 50, since 20+10+10+10 = 40+10.
                        .Cols(0).Text = "Discount" : .Cols(1).Text = .FormatDec(Ldgr_TotDisc * -1, 2)
                        .Cols(2).Text = "Free" : .Cols(3).Text = .FormatDec(Ldgr_TotFree, 2)
                        ' The Less description and amount sit in the same right-hand position as
                        ' the Add pair above.
                        .Cols(4).Text = "Tot MRP" : .Cols(5).Text = Lss_Description : .Cols(6).Text = .FormatDec(LessFullAmt, 2)

                    End With
                    '---------------------------------second line
                    .ToSummaryBand(tTblTotTax)

                    Dim tTblTotNett As Reports.tDosTbl = .GetNew

                    With tTblTotNett

                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(40, True, 1) : .Cols(1).SetColumnAttribs(10, True, 1) : .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(25, True, 1) : .Cols(4).SetColumnAttribs(10, True, 1)

                        ' The adjustment label spans the first 40 positions, followed by its
                        ' amount, total MRP and round-off.
                        .Cols(0).Text = AdjDescription : .Cols(1).Text = .FormatDec(AdjTotalAmt, 2) : .Cols(2).Text = .FormatDec(Ldgr_TotMrp, 2)
                        .Cols(3).Text = "Rounded" : .Cols(4).Text = .FormatDec(TotalRndOff, 2)
                    End With

                    .ToSummaryBand(tTblTotNett)

                    .ToSummaryBand(.GetLine())
                    Dim tTblTotTaxable As Reports.tDosTbl = .GetNew

                    With tTblTotTaxable

                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew) : .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(58, False, 1) : .Cols(1).SetColumnAttribs(27, True, 1) : .Cols(2).SetColumnAttribs(10, True, 1)

                        ' The gross amount from BsTran is spelled out in words beside the NETT
                        ' figure.
                        .Cols(0).Text = .NumSpell(Val(BilledAmt))
                        .Cols(1).Text = "NETT" : .Cols(2).Text = .FormatDec(BilledAmt, 2)
                    End With
                    '=============================
                    .ToSummaryBand(tTblTotTaxable)


                    With tTblTotTaxable
                        Dim Balance As Decimal

                        ' When the option is on, the account's current NetBalance is looked up and
                        ' combined with the master's journal remark.
                        If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
                            Balance = 0.0
                            ' AccLedgerList is read over the BussinessOrData connection, keyed by
                            ' hID equal to the credit account.
                            Balance = HisabSys.DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                            If IsDBNull(Balance) Then
                            Else
                                If Balance <> 0 Then
                                    Balance = HisabSys.DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                                Else
                                    Balance = 0.0
                                End If
                            End If
                            ' Four cases: remark only, balance only, both, or blank, e.g. balance
                            ' 1500.5 with remark "X" prints "Last ledger Balance is 1500.5 :: X".
                            If Balance = 0 And Len(LastRemark) > 0 Then
                                .Cols(0).Text = LastRemark
                            ElseIf Len(LastRemark) = 0 And Balance <> 0 Then
                                .Cols(0).Text = "Last ledger Balance is " & Balance.ToString
                            ElseIf Balance <> 0 And Len(LastRemark) > 0 Then
                                .Cols(0).Text = "Last ledger Balance is " & Balance.ToString & " :: " & LastRemark
                            Else
                                .Cols(0).Text = ""
                            End If

                        Else
                            ' With the option off, only the journal remark is printed, or blank.
                            If Len(LastRemark) > 0 Then
                                .Cols(0).Text = LastRemark
                            Else
                                .Cols(0).Text = ""
                            End If
                        End If
                        ' Right-hand columns are cleared so the second output of this row carries
                        ' only the message text.
                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                    End With

                    .ToSummaryBand(tTblTotTaxable)

                    '-----------qty free mrp total

                    Dim tNett As Reports.tDosTbl = .GetNew

                    With tNett

                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew)

                        ' Two columns, 60 + 35 = 95, left-aligned on the left.
                        .Cols(0).SetColumnAttribs(60, True, 1) : .Cols(1).SetColumnAttribs(35, True, 1)

                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = "Remarks: " & LastRemark
                        .Cols(0).Text = "Powered by Soldalix "
                        .Cols(1).Text = ""
                    End With

                    '---------end of table
                    .ToSummaryBand(tNett)
                    Dim tFooter As Reports.tDosTbl = .GetNew

                    ' A blank two-column row, written twice below, adds two empty lines at the
                    ' foot.
                    With tFooter

                        .Cols.Add(.GetNew) : .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(55, True, 1) : .Cols(1).SetColumnAttribs(40, True, 1)

                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                    End With

                    .ToSummaryBand(tFooter)
                    .ToSummaryBand(tFooter)

                    ' TableStop ends the table after the last summary row; rows added after this
                    ' call are not covered here.
                    .TableStop()

                End With

            End With

        Catch ex As Exception
            ' Any failure in the queries or layout is shown through the shared error display, and
            ' the method returns normally without rethrowing.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
