' Builds a sale invoice for one journal as a fixed-width character report, using DosTable at 12
' characters per inch on the HisabBill paper size. The voucher header comes from the current row
' of BsMaster, and the transaction amounts from the current row of BsTran. The customer details
' come from the current row of BsItemLedger, and every row of its DataSource becomes one item
' line. Totals and discounts come from aggregate SQL over itemtran, and the last receipt and
' ledger balance are read from the database. Heading rows go in first with ToTable and are
' registered with ToRepeat, then the item rows are added, then the summary bands, and TableStop
' closes the report.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.Reports
Imports HisabSys.DataMaster


Namespace HisabGST.oReports
    Partial Public Class DOS

        ''' <summary>
        ''' journalID names the report and filters every itemtran query. BsMaster supplies the
        ''' voucher number, date, credit account (CrAccID), dr_amt and remarks. BsTran supplies
        ''' gross, add, less, adjustment, round-off and TCS amounts. BsItemLedger's current row
        ''' supplies customer details, and the Rows of its DataSource, which are late-bound, supply
        ''' the item lines.
        ''' </summary>
        Public Sub SaleBill18(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource)
            ' Any exception raised while building, such as a failed query or a value that cannot
            ' be converted, ends construction at that point and goes to the Catch at the end.
            Try
                Dim _RepoStatus As eRepoStatus = eRepoStatus.NA
                Dim oPgSettings As New tPgSettings
                With oPgSettings
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)
                    With .AutoPgNo
                        ' Automatic page numbering is switched off here; the prefix and alignment
                        ' are still filled in on the settings object.
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = HisabSys.eAutoPgnoAlign.TopCenter
                    End With
                End With
                ' The journal id, as a string, becomes the report's name. Most rows below set
                ' column widths that add up to 95 (for example 45 + 50, or 60 + 25 + 10), and the
                ' item grid adds up to 93.
                Dim oRepo As New DosTable(journalID.ToString, oPgSettings, eDotPitch.CPI12, 0, 0)
                With oRepo
                    .ShowMarginBoundsInPreview = True
                    Dim IsOtherState As Boolean = False
                    Dim _OverallDisc As Decimal = 0
                    Dim vno As String = ""
                    Dim dt As String = ""
                    Dim duedt As String = ""
                    Dim ledgerDays As Integer = 0
                    ' Number of days read from accDetails.N1 for the customer's credit account.
                    ' Convert.ToString turns a null or DBNull result into an empty string, and Val
                    ' of that gives 0, so a missing value adds no days.
                    ledgerDays = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))
                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            ' dr_amt of the voucher; it is printed as a figure in the last column
                            ' of the summary label row.
                            _OverallDisc = BsMaster.Current("dr_amt")
                            vno = BsMaster.Current("voucher_id")
                            dt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                            ' Due date is the journal date plus ledgerDays; with N1 = 30 it falls
                            ' 30 days after the journal date. Both dates are formatted through
                            ' Tools.DateAny.
                            duedt = .Tools.DateAny(DateAdd(DateInterval.Day, ledgerDays, BsMaster.Current("journal_dt")))
                        End If
                    End If

                    ' Blank row template. Every heading row and column below is a clone of it, so
                    ' settings put on it here carry into all clones.
                    Dim Dosbook As tDosTbl = .GetNew
                    'Row template
                    With Dosbook
                        .Text = "Row Template"
                    End With
                    ' Heading line such as "Memo No:S12 TAX INVOICE Date:" followed by the date.
                    ' GetClone sets it left-aligned and normal, and the block below then changes
                    ' it to centred and enlarged.
                    Dim tblHead1 As tDosTbl = .GetClone(Dosbook, "Memo No:" + vno + " TAX INVOICE Date:" + dt, eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With tblHead1
                        .Align = eHoriAlign.Center
                        .EscCode = eEscPrint.Enlarged
                        .SkipFullCompress = True

                    End With

                    Dim Drug_DL As String = ""
                    Dim Drug_GSTN As String = ""
                    Dim NetAmt As Decimal = 0
                    Dim _AddAmt As Decimal = 0
                    Dim _total_SplDis As Decimal = 0
                    Dim _RoundOff As Decimal = 0
                    Dim _TCSamt As Decimal = 0
                    Dim Input1 As String = ""
                    Dim custAddress As String = ""
                    Dim _total_pcs As Integer = 0
                    Dim _total_Mrp As Decimal = 0
                    Dim _total_TradeDis As Decimal = 0
                    Dim _total_ED As Decimal = 0
                    Dim _total_Free As Decimal = 0
                    Dim _total_itemdis As Decimal = 0
                    Dim _total_tradedisc As Decimal = 0
                    Dim _total_totaldisc As Decimal = 0
                    Dim _total_Tax As Decimal = 0
                    Dim _total_invamt As Decimal = 0

                    ' Decides the tax labelling. When true, the headers read IGST and the tax
                    ' total is shown whole; when false, they read GST, CGST and SGST, and the tax
                    ' is split in half.
                    IsOtherState = BsItemLedger.Current("OtherState")
                    Drug_DL = BsItemLedger.Current("RegNo").ToString
                    Dim str2 As String = ""
                    ' Single aggregate row for the journal. COUNT(ItemID) counts item lines, not
                    ' quantities. MRP is valued on totqty, while Free values freeqty at mrpall;
                    ' for example mrpall 50 and freeqty 2 add 100 to totFree.
                    str2 = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " + journalID.ToString
                    Using dr As SqlDataReader = oSQL.Run.Reader(str2, eConnString.BussinessOrData)
                        If dr.HasRows Then
                            While dr.Read
                                _total_pcs = dr("totCount")
                                _total_Mrp = dr("totMRP")
                                _total_invamt = dr("totAmount")
                                _total_TradeDis = dr("totTrade")
                                _total_ED = dr("totED")
                                _total_Free = dr("totFree")
                                _total_Tax = dr("totTax")
                            End While
                        End If
                    End Using


                    ' Both discount totals use qty * billRate as the base, as the per-line
                    ' figures in the loop below do. For example, billRate 100, qty 2 and 5%
                    ' gives 5 * 100 * 2 * 0.01 = 10.
                    _total_itemdis = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*billRate*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString)
                    ' The option chooses the base for the trade discount and matches the per-line
                    ' branch in the loop below, so the printed Discount total equals the sum of
                    ' the line discounts; both places must change together. When the option is on,
                    ' the item discount amount is added to the base: billRate 100, qty 2, idisc 5%
                    ' and trade 10% give (200 + 10) * 0.10 = 21. When it is off, the result is 200
                    ' * 0.10 = 20.
                    If ModuleMain1.oOPTION1.TradeDisAfterIdisSales = True Then
                        _total_tradedisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate*qty+idiscPercent*billRate*qty*0.01)*0.01) FROM itemtran WHERE journalID = " + journalID.ToString)
                    Else
                        _total_tradedisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*billRate*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString)
                    End If
                    ' Item plus trade discount; it is printed negated beside "Discount" in the
                    ' add/less row.
                    _total_totaldisc = _total_itemdis + _total_tradedisc

                    'AddDescription
                    Dim AddDescription As String = "Add"
                    ' These defaults are printed only when BsTran is missing or empty; otherwise
                    ' they are rebuilt from the transaction below.
                    Dim LessDescription As String = "Less"
                    Dim AdjDescription As String = ""
                    Dim Input2 As String = ""
                    Dim NTremarks As String = ""
                    Dim AdjAmount As Decimal = 0
                    ' Used only when lastRECamt ends up above zero, which needs the receipt query
                    ' below to return a row, so the Now default is not printed.
                    Dim lastRECdate As Date = Now
                    Dim lastRECamt As Decimal = 0
                    Dim lastRECnarr As String = ""
                    Dim custPhone As String = ""
                    Dim custState As String = ""

                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then
                            ' GrossAmt of the transaction is what prints as NET and is spelled out
                            ' in words at the bill end.
                            NetAmt = BsTran.Current("GrossAmt")
                            _AddAmt = BsTran.Current("AddAmt")
                            _total_SplDis = BsTran.Current("LessAmt")
                            _RoundOff = BsTran.Current("RoundOffAmt")
                            ' T1 is shown after "Customer:" in the heading, and T11 after "Address
                            ' :".
                            Input1 = BsTran.Current("T1")
                            custAddress = BsTran.Current("T11")

                            custPhone = BsItemLedger.Current("Phone").ToString
                            custState = BsItemLedger.Current("CrAcStateCode").ToString
                            ' The fixed "Add " or "Less " prefix is kept even when the stored
                            ' description is blank, so such a row prints just the prefix.
                            AddDescription = "Add " + BsTran.Current("AddDescription").ToString.Trim
                            LessDescription = "Less " + BsTran.Current("LessDescription").ToString.Trim
                            AdjDescription = BsTran.Current("AdjDescription").ToString.Trim
                            AddDescription = IIf(AddDescription.Length > 0, AddDescription, "Add")
                            LessDescription = IIf(LessDescription.Length > 0, LessDescription, "Less")
                            ' A blank or whitespace-only adjustment description is printed as
                            ' "Adjustment".
                            AdjDescription = IIf(AdjDescription.Length > 0, AdjDescription, "Adjustment")
                            AdjAmount = BsTran.Current("AdjAmt")
                            Input2 = BsItemLedger.Current("RouteName")

                            NTremarks = BsMaster.Current("journal_remarks")
                            ' A DBNull TCS amount is treated as 0, so the TCS column still prints
                            ' 0.00.
                            If IsDBNull(BsTran.Current("TCSamount")) Then
                                _TCSamt = 0
                            Else
                                _TCSamt = BsTran.Current("TCSamount")
                            End If
                            ' Latest 'Receive' or 'Journal' entry for the customer account, by
                            ' journal_dt descending. Its date, dr_amt and remarks feed the
                            ' last-payment line near the bill end.
                            Using dt1 As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" + BsMaster.Current("CrAccID").ToString + " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                                If dt1.Rows.Count > 0 Then
                                    lastRECdate = dt1.Rows(0)("journal_dt").ToString
                                    ' Val on the string form turns a null dr_amt into 0, which
                                    ' suppresses the last-payment text.
                                    lastRECamt = Val(dt1.Rows(0)("dr_amt").ToString)
                                    lastRECnarr = dt1.Rows(0)("journal_remarks").ToString
                                End If
                            End Using
                        End If
                    End If

                    Dim gstN As String = ""
                    ' The customer tax number decides the third heading line by its trimmed
                    ' length: 15 prints "GSTN : ", 10 prints "PAN : ", and any other length prints
                    ' "GSTN : N/A".
                    gstN = BsItemLedger.Current("CrAcGSTN").ToString
                    'Titles
                    Dim title1 As tDosTbl = .GetClone(Dosbook, "TITLE2", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)

                    ' Two blank columns for the company-side and customer-side halves of each
                    ' heading row.
                    Dim title11 As tDosTbl = .GetClone(Dosbook)
                    Dim title12 As tDosTbl = .GetClone(Dosbook)
                    With title1
                        .Cols.Add(title11)
                        .Cols.Add(title12)
                        ' Widths 45 and 50 give the same total of 95 as the summary rows.
                        .Cols(0).SetColumnAttribs(45, False, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(50, False, eRepoStatus.NA)
                        .Cols(0).EscCode = eEscPrint.Bold
                        .Cols(1).EscCode = eEscPrint.Bold
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(1).Align = eHoriAlign.Right

                        ' Company name, bold and left-aligned; the customer name and the route in
                        ' brackets go bold and right-aligned.
                        .Cols(0).Text = BusinessData.Options.Company.Name
                        .Cols(1).Text = "Customer: " + Input1 + " [" + Input2 + "]"
                    End With

                    Dim title2 As tDosTbl = .GetClone(Dosbook, "TITLE3", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    Dim title21 As tDosTbl = .GetClone(Dosbook)
                    Dim title22 As tDosTbl = .GetClone(Dosbook)
                    With title2
                        .Cols.Add(title21)
                        .Cols.Add(title22)
                        .Cols(0).SetColumnAttribs(45, False, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(50, False, eRepoStatus.NA)
                        .Cols(0).EscCode = eEscPrint.Normal
                        .Cols(1).EscCode = eEscPrint.Normal
                        .Cols(1).Align = eHoriAlign.Left
                        .Cols(0).Text = BusinessData.Options.Company.Address1
                        .Cols(1).Text = "Address : " + custAddress
                    End With

                    ' title3, title4 and title5 are cloned from title2 and use Cols(0) and Cols(1)
                    ' directly, relying on the clone carrying title2's two columns; only their
                    ' texts change.
                    Dim title3 As tDosTbl = .GetClone(title2, "TITLE4", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With title3
                        .Cols(0).Text = BusinessData.Options.Company.Address2
                        ' For example, a 10-character value prints "PAN : " followed by it; the
                        ' length test uses the trimmed value, while the untrimmed value is
                        ' printed.
                        If Len(gstN.ToString.Trim) = 15 Then
                            .Cols(1).Text = "GSTN : " + gstN
                        Else
                            If Len(gstN.ToString.Trim) = 10 Then
                                .Cols(1).Text = "PAN : " + gstN
                            Else
                                .Cols(1).Text = "GSTN : N/A"
                            End If
                        End If
                    End With

                    Dim title4 As tDosTbl = .GetClone(title2, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With title4
                        .Cols(0).Text = BusinessData.Options.Company.tin
                        .Cols(1).Text = "DL : " + Drug_DL
                    End With

                    Dim title5 As tDosTbl = .GetClone(title2, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With title5
                        .Cols(0).Text = "DL : " + BusinessData.Options.Company.dl_no
                        .Cols(1).Text = "Contact No- " + custPhone + " State- " + custState

                    End With

                    ' The order of these calls is the order in which the heading rows are added to
                    ' the report.
                    .ToTable(tblHead1)
                    .ToTable(title1)
                    .ToTable(title2)
                    .ToTable(title3)
                    .ToTable(title4)
                    .ToTable(title5)

                    '-----TABLE HEADER
                    Dim Mfg As String = "MFG"
                    Dim batch As String = "Batch"
                    Dim Exp As String = "Exp"
                    Dim descPack As String = "Description & Pack"
                    Dim qty2 As String = "Qty"
                    Dim frqty As String = "Fr."
                    Dim hsn2 As String = "HSN"
                    Dim mrp2 As String = "MRP"
                    Dim rate2 As String = "Rate"
                    Dim idisc As String = "IDISC"
                    Dim tdisc As String = "TDISC"
                    Dim gst As String = "GST"
                    Dim amount As String = "Amount"
                    '---------------------------------------------------
                    Dim titleLIne = .GetLine(0, eHoriAlign.Left)
                    ' title6 serves twice: first as the column header row, then as the single
                    ' object refilled and added for each item line in the loop.
                    Dim title6 As tDosTbl = .GetClone(Dosbook)
                    With title6
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        ' The widths add up to 4+9+5+22+6+5+5+8+8+5+5+3+8 = 93. The second
                        ' argument is True from the Qty column onward.
                        .Cols(0).SetColumnAttribs(4, False, eRepoStatus.NA) 'mfg
                        .Cols(1).SetColumnAttribs(9, False, eRepoStatus.NA) 'batch
                        .Cols(2).SetColumnAttribs(5, False, eRepoStatus.NA) 'exp
                        .Cols(3).SetColumnAttribs(22, False, eRepoStatus.NA) 'desc
                        .Cols(4).SetColumnAttribs(6, True, eRepoStatus.NA) 'qty
                        .Cols(5).SetColumnAttribs(5, True, eRepoStatus.NA) 'freeqty
                        .Cols(6).SetColumnAttribs(5, True, eRepoStatus.NA) 'hsn
                        .Cols(7).SetColumnAttribs(8, True, eRepoStatus.NA) 'mrp
                        .Cols(8).SetColumnAttribs(8, True, eRepoStatus.NA) 'rate
                        .Cols(9).SetColumnAttribs(5, True, eRepoStatus.NA) 'IDisc%
                        .Cols(10).SetColumnAttribs(5, True, eRepoStatus.NA) 'TradeDisc%
                        .Cols(11).SetColumnAttribs(3, True, eRepoStatus.NA) 'GST%
                        .Cols(12).SetColumnAttribs(8, True, eRepoStatus.NA) 'Amount

                        .Cols(0).EscCode = eEscPrint.Normal
                        .Cols(1).EscCode = eEscPrint.Normal
                        .Cols(2).EscCode = eEscPrint.Normal
                        .Cols(3).EscCode = eEscPrint.Normal
                        .Cols(4).EscCode = eEscPrint.Normal
                        .Cols(5).EscCode = eEscPrint.Normal
                        .Cols(6).EscCode = eEscPrint.Normal
                        .Cols(7).EscCode = eEscPrint.Normal
                        .Cols(8).EscCode = eEscPrint.Normal
                        .Cols(9).EscCode = eEscPrint.Normal
                        .Cols(10).EscCode = eEscPrint.Normal
                        .Cols(11).EscCode = eEscPrint.Normal
                        .Cols(12).EscCode = eEscPrint.Normal

                        .Cols(0).Text = Mfg
                        .Cols(1).Text = batch
                        .Cols(2).Text = Exp
                        .Cols(3).Text = descPack
                        .Cols(4).Text = qty2
                        .Cols(5).Text = frqty
                        .Cols(6).Text = hsn2
                        .Cols(7).Text = mrp2
                        .Cols(8).Text = rate2
                        .Cols(9).Text = idisc
                        .Cols(10).Text = tdisc
                        ' The tax-rate column header follows the interstate flag.
                        If IsOtherState = False Then
                            .Cols(11).Text = "GST"
                        Else
                            .Cols(11).Text = "IGST"
                        End If
                        .Cols(12).Text = amount
                    End With
                    '------------------------------------------------------

                    .ToTable(titleLIne)
                    .ToTable(title6)
                    .ToTable(titleLIne)

                    ' The memo heading, the title1 to title3 rows and the header with its rules
                    ' are passed to ToRepeat. The title4 and title5 rows are added only through
                    ' ToTable above.
                    .ToRepeat(tblHead1)
                    .ToRepeat(title1)
                    .ToRepeat(title2)
                    .ToRepeat(title3)

                    .ToRepeat(titleLIne)
                    .ToRepeat(title6)
                    .ToRepeat(titleLIne)


                    Dim _Center As Integer = 0
                    ' Every row of the item ledger's DataSource becomes one line, regardless of
                    ' which row is current.
                    For Each row As DataRow In BsItemLedger.DataSource.Rows
                        Dim _mfg As String = ""
                        Dim _batch As String = ""
                        Dim _exp As String = ""
                        Dim _desc As String = ""
                        Dim _qty As String = ""
                        Dim _frqty As String = ""
                        Dim _hsn As String = ""
                        Dim _mrp As String = ""
                        Dim _rate As String = ""
                        Dim _idisc As String = ""
                        Dim _tdisc As String = ""
                        Dim _gst As String = ""
                        Dim _amount As String = ""

                        ' Manufacturer text is cut to its first five characters.
                        If Len(row("MFG").ToString) > 5 Then
                            _mfg = row("MFG").ToString.Substring(0, 5)
                        Else
                            _mfg = row("MFG").ToString
                        End If

                        ' Keeps the last 12 characters of the batch, so "ABCDEFGHIJKLMN" (14
                        ' characters) becomes "CDEFGHIJKLMN".
                        _batch = Microsoft.VisualBasic.Right(row("mybatch").ToString, 12)

                        If row("expdt").ToString <> "" Then
                            ' Expiry is printed as month and two-digit year; a null or blank value
                            ' gives an empty cell.
                            _exp = CDate(row("expdt")).ToString("MM/yy")
                        Else
                            _exp = ""
                        End If

                        ' Item names longer than 30 characters are cut to 30.
                        If Len(row("nm").ToString) > 30 Then
                            _desc = row("nm").ToString.Substring(0, 30)
                        Else
                            _desc = row("nm").ToString
                        End If

                        _qty = .Tools.FormatDec(row("qty"), 1)
                        ' Free quantity is left blank unless it is above zero.
                        If row("freeqty") > 0 Then
                            _frqty = .Tools.FormatDec(row("freeqty"), 1)
                        Else
                            _frqty = ""
                        End If

                        ' HSN codes longer than 8 characters are cut to the first 8.
                        If Len(row("hsn").ToString.Trim) > 8 Then
                            _hsn = row("hsn").ToString.Substring(0, 8)
                        Else
                            _hsn = row("hsn").ToString
                        End If

                        _mrp = .Tools.FormatDec(row("mrpall"), 2)
                        _rate = .Tools.FormatDec(row("billrate"), 2)
                        _idisc = .Tools.FormatDec(row("idiscPercent"), 2)

                        Dim _gstAmt As Decimal = 0
                        Dim _taxbleamt As Decimal = 0
                        Dim _idisAmt As Decimal = 0
                        Dim _tradisAmt As Decimal = 0

                        ' The line discount base is qty * billrate; for example qty 3 at rate 40
                        ' gives 120.
                        _taxbleamt = row("qty") * row("billrate")

                        If row("idiscPercent") <> 0 Then
                            ' Item discount amount from its percentage; with the base of 120, 5%
                            ' gives 6.
                            _idisAmt = row("idiscPercent") * _taxbleamt * 0.01
                        Else
                            _idisAmt = 0
                        End If

                        ' Same option as the summary query. With 10% trade discount on the line
                        ' above, the option on gives (120 + 6) * 0.10 = 12.6, and off gives 120 *
                        ' 0.10 = 12.
                        If ModuleMain1.oOPTION1.TradeDisAfterIdisSales = True Then

                            If row("tradediscpercent") <> 0 Then
                                _tradisAmt = row("tradediscpercent") * (_taxbleamt + _idisAmt) * 0.01
                            Else
                                _tradisAmt = 0
                            End If
                        Else
                            If row("tradediscpercent") <> 0 Then
                                _tradisAmt = row("tradediscpercent") * _taxbleamt * 0.01
                            Else
                                _tradisAmt = 0
                            End If
                        End If

                        Dim splAmt As Decimal = _idisAmt + _tradisAmt + row("SplDiscAmt")


                        ' The TDISC column receives the computed trade-discount amount, while
                        ' IDISC (column 9) receives the item-discount percentage.
                        _tdisc = .Tools.FormatDec(_tradisAmt, 2)
                        ' The GST rate is shown with no decimals; Amount shows the line's stored
                        ' NetAmt, not a figure computed here.
                        _gst = .Tools.FormatDec(row("taxpercent"), 0)
                        _amount = .Tools.FormatDec(row("NetAmt"), 2)

                        With title6
                            ' Every style is set again on each pass because title6 keeps whatever
                            ' the previous item or the header left on it.
                            .Cols(0).EscCode = eEscPrint.Normal
                            .Cols(1).EscCode = eEscPrint.Normal
                            .Cols(2).EscCode = eEscPrint.Normal
                            .Cols(3).EscCode = eEscPrint.Normal
                            .Cols(4).EscCode = eEscPrint.Normal
                            .Cols(5).EscCode = eEscPrint.Normal
                            .Cols(6).EscCode = eEscPrint.Normal
                            .Cols(7).EscCode = eEscPrint.Normal
                            .Cols(8).EscCode = eEscPrint.Normal
                            .Cols(9).EscCode = eEscPrint.Normal
                            .Cols(10).EscCode = eEscPrint.Normal
                            .Cols(11).EscCode = eEscPrint.Normal
                            .Cols(12).EscCode = eEscPrint.Normal

                            ' Lines that have remarks print the description and the MRP in bold.
                            If Len(row("remarks").ToString.Trim) > 0 Then
                                title6.Cols(3).EscCode = eEscPrint.Bold
                                title6.Cols(7).EscCode = eEscPrint.Bold
                            Else
                                title6.Cols(3).EscCode = eEscPrint.Normal
                                title6.Cols(7).EscCode = eEscPrint.Normal
                            End If
                            .Cols(0).Text = _mfg
                            .Cols(1).Text = _batch
                            .Cols(2).Text = _exp
                            .Cols(3).Text = _desc
                            .Cols(4).Text = _qty
                            .Cols(5).Text = _frqty
                            .Cols(6).Text = _hsn
                            .Cols(7).Text = _mrp
                            .Cols(8).Text = _rate
                            .Cols(9).Text = _idisc
                            .Cols(10).Text = _tdisc
                            .Cols(11).Text = _gst
                            .Cols(12).Text = _amount

                        End With
                        ' Adds the refilled title6 as the next item line.
                        .ToTable(title6)
                    Next

                    ' The summary band opens with a rule under the last item line.
                    .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                    'Inv amount,free qty,total_pcs.........
                    Dim ln1 As tDosTbl = .GetNew()
                    ' Label row of nine columns, with widths 10 × 7 + 15 + 10 = 95; the value row
                    ' ln2 below uses the same widths so each figure sits under its label.
                    With ln1
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(2).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(3).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(4).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(5).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(6).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(7).SetColumnAttribs(15, True, eRepoStatus.NA)
                        .Cols(8).SetColumnAttribs(10, True, eRepoStatus.NA)

                        .Cols(0).Text = "TotalItem"
                        .Cols(1).Text = "Amount"
                        ' In-state bills label two tax columns CGST and SGST; interstate bills use
                        ' one IGST column and leave the fourth column blank.
                        If IsOtherState = False Then
                            .Cols(2).Text = "CGST"
                            .Cols(3).Text = "SGST"
                        Else
                            .Cols(2).Text = "IGST"
                            .Cols(3).Text = ""
                        End If

                        .Cols(4).Text = "MRP"
                        .Cols(5).Text = "Free"
                        .Cols(6).EscCode = eEscPrint.Bold
                        .Cols(6).Text = "TCS"
                        .Cols(7).Text = "Taxable"
                        ' This cell carries the voucher's dr_amt figure, not a label.
                        .Cols(8).Text = .FormatDec(_OverallDisc, 2)

                    End With
                    .ToSummaryBand(ln1)

                    ' Group Bill ---------------------------
                    Dim ln2 As tDosTbl = .GetNew()
                    With ln2
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(2).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(3).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(4).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(5).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(6).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(7).SetColumnAttribs(15, True, eRepoStatus.NA)
                        .Cols(8).SetColumnAttribs(10, True, eRepoStatus.NA)

                        ' Values row: line count, total NetAmt, tax, MRP value, free-goods value,
                        ' TCS, the Taxable label and total tax.
                        .Cols(0).Text = .FormatDec(_total_pcs, 0)
                        .Cols(1).Text = .FormatDec(_total_invamt, 2)
                        If IsOtherState = False Then
                            ' In-state tax is split in equal halves; a total of 36.50 shows 18.25
                            ' as CGST and 18.25 as SGST. Interstate bills show the full 36.50 as
                            ' IGST.
                            .Cols(2).Text = .FormatDec(_total_Tax / 2, 2)
                            .Cols(3).Text = .FormatDec(_total_Tax / 2, 2)
                        Else
                            .Cols(2).Text = .FormatDec(_total_Tax, 2)
                            .Cols(3).Text = ""
                        End If
                        .Cols(4).Text = .FormatDec(_total_Mrp, 2)
                        .Cols(5).Text = .FormatDec(_total_Free, 2)
                        .Cols(6).EscCode = eEscPrint.Bold
                        .Cols(6).Text = .FormatDec(_TCSamt, 2)
                        If IsOtherState = False Then
                            .Cols(7).Text = "GST"
                        Else
                            .Cols(7).Text = "IGST"
                        End If
                        .Cols(8).Text = .FormatDec(_total_Tax, 2)


                    End With

                    .ToSummaryBand(ln2)

                    ' Add amount, Less amount and the combined item and trade discount, with
                    ' widths adding up to 95.
                    Dim ln8 As tDosTbl = .GetNew()
                    With ln8
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(20, True, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(2).SetColumnAttribs(20, True, eRepoStatus.NA)
                        .Cols(3).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(4).SetColumnAttribs(25, True, eRepoStatus.NA)
                        .Cols(5).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(0).Text = AddDescription
                        .Cols(1).Text = .FormatDec(_AddAmt, 2)

                        .Cols(2).Text = LessDescription
                        .Cols(3).Text = .FormatDec(_total_SplDis, 2)
                        .Cols(4).Text = "Discount"
                        ' Negated so the discount reads as a deduction; a total discount of 31
                        ' prints as -31.00.
                        .Cols(5).Text = .FormatDec(_total_totaldisc * -1, 2)

                    End With
                    .ToSummaryBand(ln8)

                    '----------------------------------
                    Dim ln5 As tDosTbl = .GetNew()
                    ' Print time, adjustment description and amount, and round-off in one row.
                    With ln5
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(17, True, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(38, True, eRepoStatus.NA)
                        .Cols(2).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(3).SetColumnAttribs(20, True, eRepoStatus.NA)
                        .Cols(4).SetColumnAttribs(10, True, eRepoStatus.NA)
                        ' The time text follows "Print at" with no separator.
                        .Cols(0).Text = "Print at" & TimeOfDay().ToShortTimeString
                        .Cols(1).Text = AdjDescription
                        .Cols(2).Text = .FormatDec(AdjAmount, 2)
                        .Cols(3).Text = "Rounded"
                        .Cols(4).Text = .FormatDec(_RoundOff, 2)
                    End With

                    .ToSummaryBand(ln5)

                    .ToSummaryBand(.GetLine(0, eHoriAlign.Left))


                    ' BILL END-----------------------------------------------------------
                    Dim ln7 As tDosTbl = .GetNew()
                    ' Net amount in words on the left and in figures under "NET" on the right.
                    With ln7
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(60, False, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(25, True, eRepoStatus.NA)
                        .Cols(2).SetColumnAttribs(10, True, eRepoStatus.NA)
                        .Cols(0).Text = .NumSpell(Val(NetAmt))
                        .Cols(1).Text = "NET"
                        .Cols(2).Text = .FormatDec(NetAmt, 2)

                    End With
                    .ToSummaryBand(ln7)

                    ' ln7 is reused for a second row after being added; its texts are overwritten,
                    ' and both NET cells are blanked below so the figure is not printed twice.
                    With ln7
                        Dim _bal As Decimal

                        ' With the option on, the customer's NetBalance from AccLedgerList is
                        ' combined with the journal remarks. Remarks only prints the remarks; a
                        ' balance only prints the balance sentence; both print the balance, " ::
                        ' ", and then the remarks; neither gives a blank cell. For example,
                        ' balance 1500 with remarks "urgent" gives "Last ledger Balance is 1500.00
                        ' :: urgent".
                        If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
                            _bal = 0
                            _bal = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                            If IsDBNull(_bal) Then
                            Else
                                If _bal <> 0 Then
                                    _bal = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                                Else
                                    _bal = 0
                                End If
                            End If
                            If _bal = 0 And Len(NTremarks) > 0 Then
                                .Cols(0).Text = NTremarks
                            ElseIf Len(NTremarks) = 0 And _bal <> 0 Then
                                .Cols(0).Text = "Last ledger Balance is " & .FormatDec(_bal, 2).ToString
                            ElseIf _bal <> 0 And Len(NTremarks) > 0 Then
                                .Cols(0).Text = "Last ledger Balance is " & .FormatDec(_bal, 2).ToString & " :: " + NTremarks
                            Else
                                .Cols(0).Text = ""
                            End If
                        Else
                            ' With the option off, only the journal remarks, if any, are shown.
                            If Len(NTremarks) > 0 Then
                                .Cols(0).Text = NTremarks
                            Else
                                .Cols(0).Text = ""
                            End If
                        End If

                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                    End With

                    .ToSummaryBand(ln7)

                    Dim ln4 As tDosTbl = .GetNew()
                    ' Footer row: message text across 60 characters and the signature "For" plus
                    ' the company name across 35.
                    With ln4
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(60, True, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(35, True, eRepoStatus.NA)
                        .Cols(0).Align = eHoriAlign.Left

                        .Cols(0).Text = "Remarks: " + NTremarks

                        ' Each branch below replaces the "Remarks:" text. The configured bill
                        ' remarks come first; otherwise the last receipt is shown when its amount
                        ' is above zero; otherwise only the fixed prefix text.
                        If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Soldalix EBA" & ModuleMain1.oOPTION1.billRemarks
                        Else
                            If lastRECamt > 0 Then
                                ' The amount is printed with plain ToString, not FormatDec, and
                                ' the date as day-month-year, followed by the receipt's remarks.
                                .Cols(0).Text = "Soldalix EBA: Last payment received Rs " + lastRECamt.ToString + "  Date : " + lastRECdate.ToString("dd-MM-yyyy") + " " + lastRECnarr

                            Else
                                .Cols(0).Text = "Soldalix EBA"
                            End If
                        End If
                        .Cols(1).Text = "For " + BusinessData.Options.Company.Name
                    End With

                    .ToSummaryBand(ln4)

                    Dim ln3 As tDosTbl = .GetNew()
                    ' Blank two-column row, added twice below as spacing at the foot of the bill.
                    With ln3
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(55, True, eRepoStatus.NA)
                        .Cols(1).SetColumnAttribs(40, True, eRepoStatus.NA)
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                    End With

                    .ToSummaryBand(ln3)

                    .ToSummaryBand(ln3)
                    ' Ends the report; it comes after every ToTable, ToRepeat and ToSummaryBand
                    ' call so that all rows are included.
                    .TableStop()
                End With

            Catch ex As Exception
                ' Any failure while building is passed to the shared error display instead of
                ' being rethrown.
                HisabError.clsCommon.ShowError(ex)
            End Try

        End Sub

    End Class

End Namespace
