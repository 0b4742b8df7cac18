' Builds and prints an approval slip for one journal entry on a WinTable page layout. Bill-level
' values come from the current rows of three binding sources, and item totals and discount sums
' come from SQL queries on itemtran keyed by the journal ID. Each row of the item ledger's data
' source becomes one printed item line. Control runs in a fixed order: page setup, gathering
' values, header tables placed with ToTable and registered with ToRepeat, item rows with ToTable,
' summary rows with ToSummary, then TableStop. Several cell objects are reused across rows, so
' their texts must be set before each table that carries them is emitted.
Imports DevExpress.XtraEditors
Imports HisabSys
Imports HisabSys.Reports

Namespace HisabGST.oReports
    Partial Public Class WIN


        ''' <summary>
        ''' BsItemLedger is read without a null or count check, so it must have a current row, and
        ''' its DataSource must expose a Rows collection of DataRow. BsMaster and BsTran may be
        ''' Nothing or empty; their figures then stay at zero and their texts at defaults, except
        ''' that the balance option below still reads BsMaster.Current. journalID filters every
        ''' itemtran query.
        ''' </summary>
        Public Function SaleBill13(ByVal journalID As Integer, ByVal BsMaster As BindingSource,
                                ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
            ' Nothing below assigns RetValue, so every call that reaches the end returns
            ' eRepoStatus.NA.
            Dim RetValue As eRepoStatus = eRepoStatus.NA

            ' Page settings are fixed here for this layout: paper, margins, automatic page
            ' numbering with the "Page :" prefix and a vertical adjustment of 20, the SkipPage1
            ' flag for the first page, and closing the preview after printing.
            Dim SetPrnSetup As New tPgSettings
            With SetPrnSetup
                .SetPaper(.Papers.HisabBill)
                .SetMargins(5, 10, 45, 30)
                .AutoPgNo.SwithOn = True
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20
                .ClosePreviewAfterPrint = True
            End With
            ' Every table below is obtained from this object through GetNew or GetClone and handed
            ' back to it, so all output of the method goes through this one instance.
            Dim objTable As New WinTable(SetPrnSetup, , WinTable.eWaitWindType.WaitWind)

            Dim totBill As Decimal = 0
            Dim BillNo As String = ""
            Dim BillDate As String = ""
            Dim BillRemark As String = ""

            ' dr_amt and voucher_id are assigned straight to Decimal and String locals, so they
            ' must not be DBNull; only journal_remarks is turned into text with ToString.
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    totBill = BsMaster.Current("dr_amt")
                    BillNo = BsMaster.Current("voucher_id")
                    BillDate = objTable.Tools.DateAny(BsMaster.Current("journal_dt"))
                    BillRemark = BsMaster.Current("journal_remarks").ToString
                End If
            End If

            ' Zero and empty defaults stand for a bill without transaction data; IsOtherState is
            ' overwritten from BsItemLedger in every case.
            Dim IsOtherState As Boolean = False
            Dim GrossAmt As Decimal = 0
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim T1 As String = ""
            Dim T11 As String = ""
            Dim CertificateNote As String = ""

            Dim AddDesc As String = "Add"
            Dim LessDesc As String = "Less"
            Dim RoutName As String = ""
            Dim AdjDesc As String = "Adjustment"
            Dim lblGSTN As String = ""

            Dim AdjAmt As Decimal = 0
            Dim totCount As Integer = 0
            Dim totED As Decimal = 0
            Dim totFree As Decimal = 0
            Dim TotalDiscount As Decimal = 0
            Dim totTradeDisc As Decimal = 0

            Dim TotGst As Decimal = 0
            Dim GrossTotal As Decimal = 0
            Dim TotalBill As Decimal = 0

            Dim PhonePri As String = ""
            Dim State As String = ""

            Dim LastPayDate As Date = Now
            Dim LastPayAmt As Decimal = Nothing
            Dim LastPayRem As String = ""

            ' These three values steer later choices: the length of CrAcGSTN picks the GSTN, PAN
            ' or N/A label, OtherState picks a CGST/SGST split or a single IGST total, and RegNo
            ' is printed after "DL :".
            lblGSTN = BsItemLedger.Current("CrAcGSTN").ToString
            IsOtherState = BsItemLedger.Current("OtherState")
            CertificateNote = BsItemLedger.Current("RegNo").ToString

            ' When BsTran is Nothing or empty, every amount from it stays 0, T1, T11 and the route
            ' stay empty, and the Add, Less and Adjustment labels keep their one-word defaults.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    GrossAmt = BsTran.Current("GrossAmt")
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    AdjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    T1 = BsTran.Current("T1")
                    T11 = BsTran.Current("T11")

                    Dim str As String
                    ' Each SUM multiplies per-row fields before adding; for example, two lines
                    ' with billRate 50 and qty 4 and 3 give totTrade 350. When nothing matches,
                    ' COUNT gives 0 but each SUM gives NULL, which cannot be assigned to the
                    ' Decimal locals below, so the journal needs at least one itemtran row.
                    str = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString

                    Using mRd As SqlClient.SqlDataReader = oSQL.Run.Reader(str, eConnString.BussinessOrData)
                        ' An aggregate SELECT without GROUP BY returns exactly one row, so this
                        ' loop body runs once.
                        If mRd.HasRows Then
                            Do While mRd.Read
                                ' The aliases land in differently named locals. totMRP feeds
                                ' GrossTotal, which is printed beside the adjustment. totAmount
                                ' feeds TotalBill, which is printed as the Gross Total figure.
                                ' totTax feeds TotGst, which is split or shown whole according to
                                ' OtherState.
                                totCount = mRd.Item("totCount")
                                GrossTotal = mRd.Item("totMRP")
                                TotalBill = mRd.Item("totAmount")
                                totTradeDisc = mRd.Item("totTrade")
                                totED = mRd.Item("totED")
                                totFree = mRd.Item("totFree")
                                TotGst = mRd.Item("totTax")
                            Loop
                        End If
                    End Using

                    ' Each discount is percent times (billRate minus EDamt) times qty divided by
                    ' 100. For idiscPercent 5, billRate 110, EDamt 10 and qty 2, the item discount
                    ' is 5 x 100 x 2 x 0.01 = 10. Both sums go into TotalDiscount, and its
                    ' absolute value is what gets printed.
                    Dim totItemDiscP As Decimal = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    Dim totTradeDiscP As Decimal = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    TotalDiscount = totItemDiscP + totTradeDiscP

                    ' The prefix is added before the length test, so AddDesc and LessDesc are
                    ' never empty; with a blank description they read "Add " and "Less " with a
                    ' trailing space. Only AdjDesc can fall back to its default.
                    AddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    LessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    AdjDesc = BsTran.Current("AdjDescription").ToString.Trim

                    AddDesc = IIf((AddDesc.Length > 0), AddDesc, "Add")
                    LessDesc = IIf((LessDesc.Length > 0), LessDesc, "Less")
                    AdjDesc = IIf((AdjDesc.Length > 0), AdjDesc, "Adjustment")

                    ' RouteName is assigned to a String, so it must not be DBNull; it is printed
                    ' after T11 in the party heading.
                    RoutName = BsItemLedger.Current("RouteName")

                    ' Only with a current BsMaster row: Val turns non-numeric CrAccID text into 0. When no
                    ' receipt or journal entry matches, the LastPay values keep Now, 0 and "".
                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    ' top(1) with journal_dt descending picks the newest Receive or Journal entry
                    ' for the party account; entries that share that date come back in no fixed
                    ' order.
                    Using DT As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & CLng(Val(BsMaster.Current("CrAccID").ToString)).ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If DT.Rows.Count > 0 Then
                            ' The date arrives through its text form, so the assignment parses it
                            ' with the current culture's rules.
                            LastPayDate = DT.Rows(0).Item("journal_dt").ToString
                            LastPayAmt = Val(DT.Rows(0).Item("dr_amt").ToString)
                            LastPayRem = DT.Rows(0).Item("journal_remarks").ToString
                        End If
                    End Using
                    End If
                End If
            End If

            ' OneLineFont, Arial 9 regular, is shared by most cells; other fonts are derived from
            ' it or created where a cell needs bold, underline or another size.
            Dim OneLineFont As New Font("Arial", 9, FontStyle.Regular)
            Dim SmallsizeFont As Font = objTable.Font2Font(OneLineFont, 11)

            '===========================================Print Start From Here=======================================

            Dim Ord As tDocuTbl

            '================================ Main Header + Contact Info ========================

            Ord = objTable.GetNew
            ' The title row is a single-cell table; it is placed first on the page and also
            ' registered for repeating.
            With Ord
                .Text = "APPROVAL SLIP"
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Black
                .Width = 80
                .Align = eHoriAlign.Center
            End With

            '======================================Table Creations==============================================

            Dim TblItemSubHead, TblItemSubHead1, TblItemSubHead2, TblItemSubHead3, TblItemSubHead4, TblItemSubHead5, TblItemSubHead6, TblItemSubHead7, TblItemSubHead8, TblItemSubHead9, TblItemSubHead10, TblItemSubHead11, TblItemSubHead12, TblItemSubHead13, TblItemHead As tDocuTbl
            ' Thirteen of these cells become the item columns; TblItemHead is later blanked,
            ' widened and reused as a spacer column in the two total rows.
            TblItemSubHead = objTable.GetNew
            TblItemSubHead1 = objTable.GetNew
            TblItemSubHead2 = objTable.GetNew
            TblItemSubHead3 = objTable.GetNew
            TblItemSubHead4 = objTable.GetNew
            TblItemSubHead5 = objTable.GetNew
            TblItemSubHead6 = objTable.GetNew
            TblItemSubHead7 = objTable.GetNew
            TblItemSubHead8 = objTable.GetNew
            TblItemSubHead9 = objTable.GetNew
            TblItemSubHead10 = objTable.GetNew
            TblItemSubHead11 = objTable.GetNew
            TblItemSubHead12 = objTable.GetNew
            TblItemSubHead13 = objTable.GetNew
            TblItemHead = objTable.GetNew
            With TblItemSubHead
                .Text = "Qty."
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 45
            End With

            With TblItemSubHead1
                .Text = "Fr."
                .Font = OneLineFont
                .Align = eHoriAlign.Right
                .Color = Color.Black
                .Width = 35
            End With

            ' The description column is the widest item column and has its own 8-point font, which
            ' the item loop replaces on each row for remarks and drug type.
            With TblItemSubHead2
                .Text = "  Description"
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.Black
                .Width = 190
            End With

            With TblItemSubHead3
                .Text = "Qty."
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 45
            End With

            With TblItemSubHead4
                .Text = "Fr."
                .Font = OneLineFont
                .Align = eHoriAlign.Right
                .Color = Color.Black
                .Width = 35
            End With

            ' These two blocks override the "Qty." and "Fr." texts and widths just given to the
            ' same cells; Align is not set again, so MFG and Batch keep right alignment.
            With TblItemSubHead3
                .Text = "MFG"
                .Font = OneLineFont
                .Color = Color.Black
                .Width = 45
            End With

            With TblItemSubHead4
                .Text = "Batch"
                .Font = OneLineFont
                .Color = Color.Black
                .Width = 85
            End With

            ' Color and Align are not set for the expiry cell, so it keeps what GetNew gives it.
            With TblItemSubHead5
                .Text = "Exp"
                .Font = OneLineFont
                .Width = 40
            End With

            With TblItemSubHead6
                .Text = "HSN"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 45
            End With

            With TblItemSubHead7
                .Text = "MRP"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 55
            End With

            With TblItemSubHead8
                .Text = "Rate"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 55
            End With

            With TblItemSubHead9
                .Text = "Dis"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 35
            End With

            With TblItemSubHead10
                .Text = "GST"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 35
            End With

            With TblItemSubHead11
                .Text = "Nett"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 55
            End With

            With TblItemSubHead12
                .Text = "Amount"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 75
            End With

            With TblItemSubHead13
                .Text = "Rem"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 5
            End With

            ' TblItemHead is not added to the item row; its text "H1" and width of 1 are replaced
            ' before it is used in the totals.
            With TblItemHead
                .Text = "H1"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 1
            End With

            Dim TblItems As tDocuTbl
            TblItems = objTable.GetNew
            ' The order of these Cols.Add calls fixes the indexes used later: 0 Qty, 1 Fr., 2
            ' Description, 3 MFG, 4 Batch, 5 Exp, 6 HSN, 7 MRP, 8 Rate, 9 Dis, 10 GST, 11 Nett, 12
            ' Amount. Inserting a column shifts every index in the heading and item code.
            With TblItems
                .Cols.Add(TblItemSubHead)
                .Cols.Add(TblItemSubHead1)
                .Cols.Add(TblItemSubHead2)
                .Cols.Add(TblItemSubHead3)
                .Cols.Add(TblItemSubHead4)
                .Cols.Add(TblItemSubHead5)
                .Cols.Add(TblItemSubHead6)
                .Cols.Add(TblItemSubHead7)
                .Cols.Add(TblItemSubHead8)
                .Cols.Add(TblItemSubHead9)
                .Cols.Add(TblItemSubHead10)
                .Cols.Add(TblItemSubHead11)
                .Cols.Add(TblItemSubHead12)
            End With

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            Dim TblMain As tDocuTbl = objTable.GetNew
            Dim TblContact As tDocuTbl = objTable.GetNew
            Dim TblParty As tDocuTbl = objTable.GetNew
            Dim FooterDateTime As tDocuTbl = objTable.GetNew
            Dim TblBillNo, TblBillDate, TblPartyHead, TblGSTN, TblPartyAdd, TblPhoneNo, TblBlank1, TblBlank2 As tDocuTbl
            TblBillNo = objTable.GetNew
            TblBillDate = objTable.GetNew
            TblPartyHead = objTable.GetNew
            TblGSTN = objTable.GetNew
            TblPartyAdd = objTable.GetNew
            TblPhoneNo = objTable.GetNew
            TblBlank1 = objTable.GetNew
            TblBlank2 = objTable.GetNew

            ' Memo number and date sit side by side in one row; both are empty when BsMaster has
            ' no current row.
            With TblBillNo
                .Text = "Memo No. " & BillNo
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With TblBillDate
                .Text = "  Memo Date : " & BillDate
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With TblMain
                .Cols.Add(TblBillNo)
                .Cols.Add(TblBillDate)
            End With

            ' T1 and T11 from BsTran fill the party row, with the route name appended in brackets.
            With TblPartyHead
                .Text = T1
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With TblGSTN
                .Text = T11 & " [Route : " & RoutName & "]"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With TblContact
                .Cols.Add(TblPartyHead)
                .Cols.Add(TblGSTN)
            End With

            With TblPartyAdd
                ' The trimmed length decides the label: 15 characters print as GSTN, 10 as PAN,
                ' and any other length prints "N/A" without the value. The value printed is the
                ' untrimmed one, so surrounding spaces stay in the text.
                If Len(lblGSTN.ToString.Trim) = 15 Then
                    .Text = "GSTN : " & lblGSTN & " ::  DL : " & CertificateNote
                ElseIf Len(lblGSTN.ToString.Trim) = 10 Then
                    .Text = "PAN : " & lblGSTN & " ::  DL : " & CertificateNote
                Else
                    .Text = "GSTN : N/A ::  DL : " & CertificateNote
                End If

                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With TblPhoneNo
                .Text = "Contact No- " & PhonePri & "    State- " & State
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With TblParty
                .Cols.Add(TblPartyAdd)
                .Cols.Add(TblPhoneNo)
            End With

            ' The four header rows go into the body in this order, before the column headings; the
            ' order of ToTable calls is the order on the page.
            objTable.ToTable(Ord, 0)
            objTable.ToTable(TblMain, 0)
            objTable.ToTable(TblContact, 0)
            objTable.ToTable(TblParty, 0)

            ' The column-heading row is made from TblItems through GetClone and then restyled; the
            ' item loop builds its rows from the original cells, not from this clone.
            Dim GrayThis As tDocuTbl = objTable.GetClone(TblItems)
            ' Font2Font here gives a bold form of OneLineFont, and every heading cell gets it
            ' below.
            Dim SmallFont As Font = objTable.Font2Font(OneLineFont, FontStyle.Bold)

            With GrayThis
                .Cols(0).Font = SmallFont
                .Cols(1).Font = SmallFont
                .Cols(2).Font = SmallFont
                .Cols(3).Font = SmallFont
                .Cols(4).Font = SmallFont
                .Cols(5).Font = SmallFont
                .Cols(6).Font = SmallFont
                .Cols(7).Font = SmallFont
                .Cols(8).Font = SmallFont
                .Cols(9).Font = SmallFont
                .Cols(10).Font = SmallFont
                .Cols(11).Font = SmallFont
                .Cols(12).Font = SmallFont
            End With

            With GrayThis
                ' Each of the thirteen heading cells gets left and bottom borders.
                .Cols(0).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(1).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(2).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(3).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(4).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(5).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(6).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(7).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(8).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(9).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(10).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(11).CellBorder = eCellBorder.Left + eCellBorder.Bottom
                .Cols(12).CellBorder = eCellBorder.Left + eCellBorder.Bottom
            End With

            objTable.ToTable(GrayThis, 0)

            ' The same header tables and the heading clone are passed to ToRepeat after ToTable;
            ' FooterDateTime is passed only here.
            objTable.ToRepeat(Ord)
            objTable.ToRepeat(TblMain)
            objTable.ToRepeat(TblContact)
            objTable.ToRepeat(TblParty)
            objTable.ToRepeat(FooterDateTime)
            objTable.ToRepeat(GrayThis)


            ' The loop reads DataSource.Rows directly, so it prints every row of the underlying
            ' table in stored order; a Filter or Sort on BsItemLedger does not apply here. The
            ' same source supplied the party data through its Current row above.
            For Each RW As DataRow In BsItemLedger.DataSource.Rows
                ' Quantities are formatted to one decimal place, and their cells also get DecPlace
                ' 1 below.
                Dim Qty As String = objTable.FormatDec(RW("qty"), 1)
                Dim Freeqty As String = objTable.FormatDec(RW("freeqty"), 1)
                ' Left returns the whole name when it is shorter than 21 characters, so short
                ' names are not padded; the two leading spaces indent the description.
                Dim Item As String = "  " & Left(RW("nm").ToString, 21)
                Dim mfg As String
                ' MFG text is cut to its first four characters, so "ABCDEF" prints as "ABCD";
                ' shorter values print whole.
                If Len(RW("MFG").ToString) > 4 Then
                    mfg = RW("MFG").ToString.Substring(0, 4)
                Else
                    mfg = RW("MFG").ToString
                End If
                Dim Batch As String = Left(RW("mybatch").ToString, 10)
                Dim Expiry As String
                ' DBNull.ToString gives an empty string, so a missing expiry prints blank.
                ' Otherwise CDate must accept the value, which prints as a two-digit month, a
                ' slash and a two-digit year.
                If RW.Item("expdt").ToString <> "" Then
                    Expiry = CDate(RW.Item("expdt")).ToString("MM/yy")
                Else
                    Expiry = ""
                End If
                Dim HSN As String
                ' In Visual Basic, a String compared with = Nothing counts as equal when it is
                ' empty, so a blank or DBNull HSN becomes "".
                If RW.Item("HSN").ToString.Trim = Nothing Then
                    HSN = ""
                Else
                    HSN = RW.Item("HSN").ToString.Trim
                End If

                Dim MRP As String = objTable.FormatDec(RW("mrpall"), 2)
                Dim BillRate As String = objTable.FormatDec(RW("billrate"), 2)
                ' Trade and item discount percentages are added as absolute values, so a stored -2
                ' and 5 print as 7.0.
                Dim Discount As String = objTable.FormatDec(Math.Abs(RW("tradediscpercent")) + Math.Abs(RW("idiscPercent")), 1)
                Dim GST As String = objTable.FormatDec(RW("taxpercent"), 0)
                Dim Nett As String
                ' Nett spreads the line amount over paid and free units: NetAmt 120 with qty 10
                ' and freeqty 2 gives 10.00. When NetAmt or the unit total is not positive the
                ' cell shows "0", which also keeps the division away from zero.
                If RW("NetAmt") > 0 And (RW("qty") + RW("freeqty")) > 0 Then
                    Nett = objTable.Tools.FormatDec(RW("NetAmt") / (RW("qty") + RW("freeqty")), 2)
                Else
                    Nett = "0"
                End If
                Dim NetAmt As String = objTable.FormatDec(RW("NetAmt"), 2)
                Dim [rem] As String = RW("remarks").ToString.Trim
                Dim dTyp As String = RW("DrugType").ToString.Trim

                ' These two cells are the same objects added to every row, so each pass sets a
                ' font in both branches rather than relying on the state left by the previous row.
                If Len([rem]) > 0 Then
                    TblItemSubHead2.Font = New Font("Arial", 8, FontStyle.Underline)
                    TblItemSubHead7.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    TblItemSubHead2.Font = New Font("Arial", 8, FontStyle.Regular)
                    TblItemSubHead7.Font = New Font("Arial", 9, FontStyle.Regular)
                End If

                ' A drug type appends its first two characters in brackets, so "Syrup" gives
                ' "(Sy)". Its bold font replaces the regular or underlined one set just above,
                ' while the Underline flag set below still follows the remarks.
                If Len(dTyp) > 0 Then
                    Item = "  " & Left(RW("nm").ToString, 21) & "(" & Left(RW("DrugType").ToString, 2) & ")"
                    TblItemSubHead2.Font = New Font("Arial", 8, FontStyle.Bold)
                End If

                ' A fresh row table is built for each item from the heading cells, so it takes
                ' their widths, alignment and fonts; the texts set next are what make the row
                ' differ.
                Dim FillTable As tDocuTbl = objTable.GetNew

                With FillTable
                    .Cols.Add(TblItemSubHead)
                    .Cols.Add(TblItemSubHead1)
                    .Cols.Add(TblItemSubHead2)
                    .Cols.Add(TblItemSubHead3)
                    .Cols.Add(TblItemSubHead4)
                    .Cols.Add(TblItemSubHead5)
                    .Cols.Add(TblItemSubHead6)
                    .Cols.Add(TblItemSubHead7)
                    .Cols.Add(TblItemSubHead8)
                    .Cols.Add(TblItemSubHead9)
                    .Cols.Add(TblItemSubHead10)
                    .Cols.Add(TblItemSubHead11)
                    .Cols.Add(TblItemSubHead12)

                End With

                With FillTable
                    ' The indexes follow the Cols.Add order above; DecPlace is set on the numeric
                    ' columns, and Batch is marked SkipAsNumber.
                    .Cols(0).Text = Qty
                    .Cols(0).DecPlace = 1
                    .Cols(1).Text = Freeqty
                    .Cols(1).DecPlace = 1
                    ' The Underline flags on Description and MRP match the font choice made for
                    ' rows with remarks.
                    If Len([rem]) > 0 Then
                        .Cols(2).Underline = True
                    Else
                        .Cols(2).Underline = False
                    End If

                    .Cols(2).Text = Item

                    .Cols(3).Text = mfg
                    .Cols(4).Text = Batch
                    .Cols(4).SkipAsNumber = True
                    .Cols(5).Text = Expiry
                    .Cols(6).Text = HSN
                    .Cols(6).DecPlace = 0
                    If Len([rem]) > 0 Then
                        .Cols(7).Underline = True
                    Else
                        .Cols(7).Underline = False
                    End If
                    .Cols(7).Text = MRP
                    .Cols(8).Text = BillRate
                    .Cols(9).Text = Discount
                    .Cols(9).DecPlace = 1
                    .Cols(10).Text = GST
                    .Cols(10).DecPlace = 0
                    .Cols(11).Text = Nett
                    .Cols(12).Text = NetAmt
                End With

                ' Each item row goes into the body as soon as it is filled, before the next pass
                ' changes the shared cells.
                objTable.ToTable(FillTable, 0)

            Next

            '================================Tot line==================
            Dim TblItemTotHead1, TblItemTotHead2, TblItemTotHead3, TblItemTotHead4, TblItemSubTotHead, TblItemSubTotHead1, TblItemSubTotHead4 As tDocuTbl
            TblItemTotHead1 = objTable.GetNew
            TblItemTotHead2 = objTable.GetNew
            TblItemTotHead3 = objTable.GetNew
            TblItemTotHead4 = objTable.GetNew
            TblItemSubTotHead = objTable.GetNew
            TblItemSubTotHead1 = objTable.GetNew
            TblItemSubTotHead4 = objTable.GetNew

            ' These cells carry labels in the first summary row and figures in the second; their
            ' texts are reassigned between the two ToSummary calls.
            With TblItemTotHead1
                .Text = "Tot Items"
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With TblItemTotHead2
                .Text = "Taxable Amt"
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With TblItemTotHead3
                .Text = "Tot ED"
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With TblItemTotHead4
                .Text = "Tot Free"
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With TblItemSubTotHead
                .Text = "Tot GST"
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            ' The spare heading cell is blanked and widened to serve as the empty sixth column in
            ' both total rows; its font and alignment from the item setup remain.
            With TblItemHead
                .Text = ""
                .Width = 90
            End With

            With TblItemSubTotHead1
                .Text = "Gross Total"
                .Align = eHoriAlign.Right
                .Width = 160
            End With

            ' This starting text is replaced by TotalBill before the first summary row is emitted.
            With TblItemSubTotHead4
                .Text = objTable.FormatDec(totTradeDisc, 2)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim TblItemTotal As tDocuTbl
            TblItemTotal = objTable.GetNew

            ' Both total rows use these eight cells in this order, so the label row and the figure
            ' row line up column by column.
            With TblItemTotal
                .Cols.Add(TblItemTotHead1)
                .Cols.Add(TblItemTotHead2)
                .Cols.Add(TblItemTotHead3)
                .Cols.Add(TblItemTotHead4)
                .Cols.Add(TblItemSubTotHead)
                .Cols.Add(TblItemHead)
                .Cols.Add(TblItemSubTotHead1)
                .Cols.Add(TblItemSubTotHead4)
            End With

            ' Left borders are set on all eight label cells of the first total row.
            With TblItemTotal
                .Cols(0).CellBorder = eCellBorder.Left
                .Cols(1).CellBorder = eCellBorder.Left
                .Cols(2).CellBorder = eCellBorder.Left
                .Cols(3).CellBorder = eCellBorder.Left
                .Cols(4).CellBorder = eCellBorder.Left
                .Cols(5).CellBorder = eCellBorder.Left
                .Cols(6).CellBorder = eCellBorder.Left
                .Cols(7).CellBorder = eCellBorder.Left
            End With

            TblItemTotHead1.Text = objTable.GetCasing("Tot Items", eStrngCase.Proper)
            TblItemTotHead2.Text = objTable.GetCasing("Taxable AMT", eStrngCase.Proper)

            ' For the home state the tax is shown as equal CGST and SGST halves; for another state
            ' a single IGST column is used and the fourth column is left blank.
            If IsOtherState = False Then
                TblItemTotHead3.Text = "Tot CGST"
                TblItemTotHead4.Text = "Tot SGST"
            Else
                TblItemTotHead3.Text = "Tot IGST"
                TblItemTotHead4.Text = ""
            End If
            TblItemSubTotHead.Text = "Tot GST"
            TblItemSubTotHead1.Text = objTable.GetCasing("Gross Total", eStrngCase.Proper)
            TblItemSubTotHead4.Text = objTable.FormatDec(TotalBill, 2)

            ' This call must come before the figures are written into the same cells below,
            ' because the label row is emitted with the texts as they stand now.
            objTable.ToSummary(TblItemTotal)


            Dim TblGrandTot As tDocuTbl
            TblGrandTot = objTable.GetNew
            With TblGrandTot
                .Cols.Add(TblItemTotHead1)
                .Cols.Add(TblItemTotHead2)
                .Cols.Add(TblItemTotHead3)
                .Cols.Add(TblItemTotHead4)
                .Cols.Add(TblItemSubTotHead)
                .Cols.Add(TblItemHead)
                .Cols.Add(TblItemSubTotHead1)
                .Cols.Add(TblItemSubTotHead4)
            End With

            ' The figure row has no cell borders, unlike the label row.
            With TblGrandTot
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With

            ' Taxable Amt shows totBill, the master's dr_amt, not an itemtran sum. The GST split
            ' halves TotGst, so 36.50 prints as 18.25 and 18.25, while IGST shows the whole 36.50.
            TblItemTotHead1.Text = objTable.FormatDec(totCount, 0)
            TblItemTotHead2.Text = objTable.FormatDec(totBill, 2)
            If IsOtherState = False Then
                TblItemTotHead3.Text = objTable.FormatDec(TotGst / 2, 2)
                TblItemTotHead4.Text = objTable.FormatDec(TotGst / 2, 2)
            Else
                TblItemTotHead3.Text = objTable.FormatDec(TotGst, 2)
                TblItemTotHead4.Text = ""
            End If

            TblItemSubTotHead.Text = objTable.FormatDec(TotGst, 2)

            ' The last two columns now carry the Add description and AddAmt, so this row also
            ' holds the bill-level addition.
            TblItemSubTotHead1.Text = objTable.GetCasing(AddDesc, eStrngCase.Proper)
            TblItemSubTotHead4.Text = objTable.FormatDec(AddAmt, 2)

            objTable.ToSummary(TblGrandTot)

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


            Dim TblItemSubTotHead5, TblItemSubTotHead6, TblItemSubTotHead7, TblItemSubTotHead8, TblItemSubTotHead9, TblItemSubTotHead10, TblItemSubTotHead11, TblItemSubTotHead13 As tDocuTbl
            TblItemSubTotHead5 = objTable.GetNew
            TblItemSubTotHead6 = objTable.GetNew
            TblItemSubTotHead7 = objTable.GetNew
            TblItemSubTotHead8 = objTable.GetNew
            TblItemSubTotHead9 = objTable.GetNew
            TblItemSubTotHead10 = objTable.GetNew
            TblItemSubTotHead11 = objTable.GetNew
            TblItemSubTotHead13 = objTable.GetNew


            ' The third summary row holds the MRP value of the free quantity, the absolute total
            ' discount, the "Total MRP" label, and then the Less description and LessAmt.
            With TblItemSubTotHead5
                .Text = "Tot Free"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With TblItemSubTotHead6
                .Text = .FormatDec(totFree, 2)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With

            With TblItemSubTotHead7
                .Text = "Tot Discount"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With


            ' Math.Abs drops the sign of the discount sum, so a negative stored total prints as
            ' positive.
            With TblItemSubTotHead8
                .Text = .FormatDec(Math.Abs(TotalDiscount), 2)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With

            With TblItemSubTotHead9
                .Text = "Total MRP"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With TblItemSubTotHead10
                ' This cell shows the Less label in the third row; it is reused for the net figure
                ' in the final row.
                .Text = .GetCasing(LessDesc, eStrngCase.Proper)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 250
            End With

            With TblItemSubTotHead11
                .Text = .FormatDec(LessAmt, 2)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim TblItemTotal3 As tDocuTbl
            TblItemTotal3 = objTable.GetNew

            With TblItemTotal3
                .Cols.Add(TblItemSubTotHead5)
                .Cols.Add(TblItemSubTotHead6)
                .Cols.Add(TblItemSubTotHead7)
                .Cols.Add(TblItemSubTotHead8)
                .Cols.Add(TblItemSubTotHead9)
                .Cols.Add(TblItemSubTotHead10)
                .Cols.Add(TblItemSubTotHead11)
            End With

            objTable.ToSummary(TblItemTotal3)

            Dim TblItemSubTotHead12, TblItemSubTotHead14, TblItemSubTotHead15, TblItemSubTotHead16 As tDocuTbl
            TblItemSubTotHead12 = objTable.GetNew
            TblItemSubTotHead14 = objTable.GetNew
            TblItemSubTotHead15 = objTable.GetNew
            TblItemSubTotHead16 = objTable.GetNew


            ' Most texts in this fourth row are set again just before it is emitted: the
            ' adjustment label and AdjAmt, GrossTotal from the MRP sum, then "Round Off" with
            ' RoundOffAmt.
            With TblItemSubTotHead12
                .Text = "Adjustment"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 270
            End With

            With TblItemSubTotHead13
                .Text = .FormatDec(Math.Abs(TotalDiscount), 2)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With

            With TblItemSubTotHead14
                .Text = .FormatDec(GrossTotal, 2)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With TblItemSubTotHead15
                .Text = .GetCasing(LessDesc, eStrngCase.Proper)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 250
            End With

            With TblItemSubTotHead16
                .Text = .FormatDec(LessAmt, 2)
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim TblItemTotal4 As tDocuTbl
            TblItemTotal4 = objTable.GetNew

            With TblItemTotal4
                .Cols.Add(TblItemSubTotHead12)
                .Cols.Add(TblItemSubTotHead13)
                .Cols.Add(TblItemSubTotHead14)
                .Cols.Add(TblItemSubTotHead15)
                .Cols.Add(TblItemSubTotHead16)
            End With

            TblItemSubTotHead12.Text = objTable.GetCasing(AdjDesc, eStrngCase.Proper)
            TblItemSubTotHead13.Text = objTable.FormatDec(AdjAmt, 2)
            TblItemSubTotHead14.Text = objTable.FormatDec(GrossTotal, 2)
            TblItemSubTotHead15.Text = "Round Off"
            TblItemSubTotHead16.Text = objTable.FormatDec(RoundOffAmt, 2)

            objTable.ToSummary(TblItemTotal4)

            ' TblItemSubTotHead7 has already been emitted in the third row, so it is cleared and
            ' widened to 600 here to serve as the remark cell of the final row.
            TblItemSubTotHead7.Text = ""
            TblItemSubTotHead7.Font = OneLineFont
            TblItemSubTotHead7.Color = Color.Black
            TblItemSubTotHead7.Align = eHoriAlign.Left
            TblItemSubTotHead7.Width = 600

            ' With PrintBalanceOnBill on, this branch reads BsMaster.Current without the null
            ' check used elsewhere, so a current master row is needed.
            If oOPTION1.PrintBalanceOnBill = True Then
                Dim blnc As Decimal = 0
                blnc = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(Val(BsMaster.Current("CrAccID").ToString)).ToString, eConnString.BussinessOrData)
                If IsDBNull(blnc) Then
                Else
                    If blnc <> 0 Then
                        blnc = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(Val(BsMaster.Current("CrAccID").ToString)).ToString, eConnString.BussinessOrData)
                    Else
                        blnc = 0
                    End If
                End If
                ' Remark only when the balance is zero, balance only when there is no remark, and
                ' both joined by " :: " when both exist; with neither, the cell keeps the empty
                ' text set above.
                If blnc = 0 And Len(BillRemark) > 0 Then
                    TblItemSubTotHead7.Text = BillRemark
                ElseIf Len(BillRemark) = 0 And blnc <> 0 Then
                    TblItemSubTotHead7.Text = "Last ledger Balance is " & objTable.FormatDec(blnc, 2).ToString
                ElseIf blnc <> 0 And Len(BillRemark) > 0 Then
                    TblItemSubTotHead7.Text = "Last ledger Balance is " & objTable.FormatDec(blnc, 2).ToString & " :: " & BillRemark
                End If
            Else
                ' With the option off, only the journal remark is printed, or nothing.
                If Len(BillRemark) > 0 Then
                    TblItemSubTotHead7.Text = BillRemark
                Else
                    TblItemSubTotHead7.Text = ""
                End If

            End If

            ' The "Total MRP" cell and the Less-description cell are relabelled for the last row,
            ' which shows the remark or balance, "NETT (Round)" and GrossAmt in bold.
            TblItemSubTotHead9.Width = 100
            TblItemSubTotHead9.Text = "NETT (Round)"
            TblItemSubTotHead10.Text = objTable.FormatDec(GrossAmt, 2)
            TblItemSubTotHead10.Bold = True


            Dim TblGrandTot2 As tDocuTbl
            TblGrandTot2 = objTable.GetNew
            With TblGrandTot2
                .Cols.Add(TblItemSubTotHead7)
                .Cols.Add(TblItemSubTotHead9)
                .Cols.Add(TblItemSubTotHead10)
            End With
            ' The net figure is GrossAmt from BsTran; it is not recomputed from the sums shown
            ' above.
            objTable.ToSummary(TblGrandTot2)

            '----------------------------------RUPEES IN WORD

            Dim TblGrandTot3 As tDocuTbl = objTable.GetNew
            Dim TblGrandTot4 As tDocuTbl = objTable.GetNew
            Dim TblGrandTot5 As tDocuTbl = objTable.GetNew


            With TblGrandTot3
                ' The spelled-out amount uses the same GrossAmt as the NETT cell, turned into a
                ' Double by Val before NumSpell.
                .Text = .NumSpell(Val(GrossAmt))
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 445
            End With

            ' The middle and right cells hold only blanks, which keeps the words on the left of
            ' the row.
            With TblGrandTot4
                .Text = ""
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With


            With TblGrandTot5
                .Text = " "
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Right
            End With

            ' The amount in words, a blank 65-wide cell and a bold blank cell make up the words
            ' row.
            Dim TblAmtInWords As tDocuTbl = objTable.GetNew
            With TblAmtInWords
                .Cols.Add(TblGrandTot3)
                .Cols.Add(TblGrandTot4)
                .Cols.Add(TblGrandTot5)
            End With
            objTable.ToSummary(TblAmtInWords)

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            Dim TblGrandTot6 As tDocuTbl = objTable.GetNew

            With TblGrandTot6
                ' A single-cell footer row closes the summary.
                .Text = "[Powered by Hisab]"
                .Font = OneLineFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 700
            End With

            Dim TblGrandTot7 As tDocuTbl = objTable.GetNew
            With TblGrandTot7
                .Cols.Add(TblGrandTot6)
            End With

            objTable.ToSummary(TblGrandTot7)

            ' TableStop comes after the last ToSummary; nothing is added to objTable after it.
            objTable.TableStop()

            ' Only the local reference is cleared here.
            objTable = Nothing

            Return RetValue
        End Function

    End Class
End Namespace
