' Lays out a printed tax invoice for one sale journal as a fixed-pitch text table. The invoice has
' header rows with company and customer details, one line per item, and a summary band. That band
' holds totals, the CGST/SGST or IGST split, discounts, adjustments, the net amount in words and
' remarks. Data comes from three binding sources (journal master, transaction totals, and a ledger
' source whose DataSource rows are the item lines), plus SQL queries for the due-day count, item
' aggregates, discount sums, last payment and ledger balance. Each row is a tDosTbl sized by
' SetColumnAttribs and appended in print order through ToTable, ToRepeat or ToSummaryBand,
' finishing with TableStop. Because t_Head and t_total are reused, their texts must be set before
' each append.
Imports HisabSys
Imports HisabGST.HisabError
Imports HisabGST.Contants_Icons
Imports DevExpress.XtraEditors
Imports HisabGstES.Schema
Imports Newtonsoft.Json


Namespace HisabGST.oReports
    Partial Public Class DOS

        ''' <summary>
        ''' BsMaster's current row supplies the journal (number, date, debit amount, party account,
        ''' remarks) and BsTran's current row supplies bill totals and descriptions. BsItemLedger
        ''' serves two roles: its current row gives party details, and its DataSource rows give the
        ''' item lines.
        ''' </summary>
        Public Sub SaleBill17(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
            Try
                Dim eStatus As eRepoStatus = eRepoStatus.NA

                ' Page setup uses the HisabBill paper with a zero first margin and 20 on the other
                ' three. Automatic page numbering is switched off, so the prefix and alignment set
                ' below have no effect unless SwithOn is turned on.
                Dim o As New Reports.tPgSettings
                With o
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)
                    With .AutoPgNo
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = eAutoPgnoAlign.BottomRight
                    End With
                End With
                ' The table is named after the journal ID and printed at 12 characters per inch.
                ' Most rows below use column widths adding up to 95 characters.
                Dim oReports As New Reports.DosTable(journalID.ToString, o, eDotPitch.CPI12, 0, 0)
                With oReports
                    .ShowMarginBoundsInPreview = True
                    ' L_ is the template row from which the title and header rows are cloned.
                    Dim L_ As Reports.tDosTbl = .GetNew
                    L_.Text = "Row Template"

                    ' The title row is centred and bold even though the clone call passes Left and
                    ' Normal, because the three lines after it override those values.
                    Dim t_00 As Reports.tDosTbl = .GetClone(L_, "    TAX INVOICE", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    t_00.Align = eHoriAlign.Center
                    t_00.EscCode = eEscPrint.Bold
                    t_00.SkipFullCompress = True

                    Dim isOtherState As Boolean = False

                    Dim dcrtotbillamt As Decimal = 0.0
                    Dim strv_no As String = ""
                    Dim strv_dt As String = ""
                    Dim decponotamount As Decimal = 0.0
                    Dim strponot_nm As String = ""
                    Dim strSchPer As String = ""
                    Dim iDue As Integer = 0
                    ' N1 on the party's accDetails row is used as a number of due days. Val turns
                    ' an empty or non-numeric value into 0, so the due date then equals the
                    ' journal date. For example, N1 = 30 gives a due date 30 days after
                    ' journal_dt.
                    iDue = CInt(Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString))))

                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            ' These values come from BsMaster's current row and are read only when
                            ' it has rows; otherwise the empty or zero defaults above are printed.
                            dcrtotbillamt = BsMaster.Current("dr_amt")
                            strv_no = BsMaster.Current("voucher_id")
                            strv_dt = oReports.Tools.DateAny(BsMaster.Current("journal_dt"))
                            ' strponot_nm holds the formatted due date (journal date plus iDue
                            ' days), printed in brackets after the memo date.
                            strponot_nm = oReports.Tools.DateAny(DateAdd(DateInterval.Day, iDue, BsMaster.Current("journal_dt")))
                            ' The party's Phone value is kept in strSchPer and printed on the
                            ' GSTN/PAN row.
                            strSchPer = BsItemLedger.Current("Phone").ToString
                        End If
                    End If

                    'account ledger GET DATA 
                    Dim stragtnm As String = ""
                    Dim stragtaddress As String = ""
                    Dim strSubTotal As Decimal = 0.0
                    Dim strAddTax As Decimal = 0.0
                    Dim strLessTax As Decimal = 0.0
                    Dim strRoundOffAmt As Decimal = 0.0
                    Dim strADDDescription As String = ""
                    Dim strLESSDescription As String = ""
                    Dim itotItem As Integer = 0
                    Dim dMrpTotal As Decimal = 0.0
                    Dim dGrossTotal As Decimal = 0.0
                    Dim dFreeTotal As Decimal = 0.0
                    Dim dCGSTTotal As Decimal = 0.0
                    Dim dTotalTax As Decimal = 0.0
                    Dim dLineDiscT As Decimal = 0.0
                    Dim dTradeDiscT As Decimal = 0.0
                    Dim dTotalDisc As Decimal = 0.0
                    Dim dNetTotal As Decimal = 0.0
                    Dim strADDDesc As String
                    Dim strLessDesc As String
                    Dim stradjdesc As String
                    Dim strRoute As String
                    Dim strRemarks As String

                    Dim dPrevPMT As Decimal
                    Dim dtPayHistory As DateTime
                    Dim sDateRemarks As String

                    Dim stradjAmt As Decimal
                    'OTHER JOURNAL DETAILS

                    'ACCOUNT LEDGER LIST -SUPPLY
                    isOtherState = BsItemLedger.Current("OtherState")

                    ' RegNo is the value printed after "DL :" on the customer side of the last
                    ' header row.
                    stragtnm = BsItemLedger.Current("RegNo").ToString

                    ' A single aggregate row over all itemtran lines of this journal gives the
                    ' item count, MRP total, net amount, trade value, ED total, value of free
                    ' goods at MRP, and tax total.
                    Dim t As String = "SELECT COUNT(ItemID) as totCount," &
                    "SUM(mrpall*totqty) as totMRP," &
                    "SUM(NetAmt) as totAmount," &
                    "SUM(billRate*qty) as totTrade," &
                    "SUM(EDamt*qty) as totED," &
                    "SUM(mrpall*freeqty) as totFree," &
                    "SUM(TaxAmt) as totTax " &
                    "FROM itemtran WHERE journalID = " & journalID.ToString

                    Using d As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(t, eConnString.BussinessOrData)
                        ' The query has no GROUP BY, so the loop reads one row and fills every
                        ' total from it.
                        If d.HasRows Then

                            While d.Read()
                                itotItem = d("totCount")
                                dMrpTotal = d("totMRP")
                                dNetTotal = d("totAmount")
                                dGrossTotal = d("totTrade")
                                dCGSTTotal = d("totED")
                                dFreeTotal = d("totFree")
                                dTotalTax = d("totTax")

                            End While
                        End If
                    End Using
                    ' Line discount is idiscPercent percent of (billRate − EDamt) × qty, summed
                    ' over the journal's lines. For example, billRate 100, EDamt 10, qty 2 and 5%
                    ' give 5 × 90 × 2 × 0.01 = 9.
                    dLineDiscT = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01)" &
                                                     " FROM itemtran WHERE journalID = " & journalID.ToString))
                    ' Trade discount uses the same base with TradeDiscPercent. For example, 3% on
                    ' the same line gives 5.4, so dTotalDisc = 9 + 5.4 = 14.4.
                    dTradeDiscT = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01)" &
                                                     " FROM itemtran WHERE journalID = " & journalID.ToString))
                    dTotalDisc = Decimal.Add(dLineDiscT, dTradeDiscT)
                    strADDDesc = "Add"
                    strLessDesc = "Less"
                    stradjdesc = ""
                    strRoute = ""
                    strRemarks = ""
                    stradjAmt = 0
                    ' These defaults stay in force when BsTran is missing or empty. The payment
                    ' date defaults to the current time, but it is printed only when dPrevPMT is
                    ' above zero.
                    dtPayHistory = Now
                    dPrevPMT = 0
                    sDateRemarks = ""

                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then
                            ' The amounts come from BsTran's current row. GrossAmt becomes the NET
                            ' figure and the amount in words, and AddAmt, LessAmt and RoundOffAmt
                            ' fill their own summary cells.
                            strSubTotal = BsTran.Current("GrossAmt")
                            strAddTax = BsTran.Current("AddAmt")
                            strLessTax = BsTran.Current("LessAmt")
                            strRoundOffAmt = BsTran.Current("RoundOffAmt")


                            ' T1 and T11 are printed as the customer name and address on the
                            ' header rows.
                            strADDDescription = BsTran.Current("T1")
                            strLESSDescription = BsTran.Current("T11")
                            ' A null TCSamount is treated as zero, so the TCS cell always shows a
                            ' number.
                            If IsDBNull(BsTran.Current("TCSamount")) Then
                                decponotamount = 0
                            Else
                                decponotamount = BsTran.Current("TCSamount")
                            End If

                            ' The Add and Less labels are built as the word plus the trimmed
                            ' description from BsTran.
                            strADDDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                            strLessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                            stradjdesc = BsTran.Current("AdjDescription").ToString.Trim


                            strADDDesc = IIf(strADDDesc.Length > 0, strADDDesc, "Add")
                            strLessDesc = IIf(strLessDesc.Length > 0, strLessDesc, "Less")
                            ' An empty adjustment description falls back to "Adjustment", so the
                            ' adjustment row always has a label.
                            stradjdesc = IIf(stradjdesc.Length > 0, stradjdesc, "Adjustment")
                            stradjAmt = BsTran.Current("AdjAmt")

                            ' The route and journal remarks are read only inside this block, so
                            ' they stay empty when BsTran has no rows.
                            strRoute = BsItemLedger.Current("RouteName")
                            strRemarks = BsMaster.Current("journal_remarks")

                            ' The query fetches the party's most recent Receive or Journal entry
                            ' by journal_dt; its date, amount and remarks feed the last-payment
                            ' text in the footer. With no such entry, dPrevPMT stays 0 and that
                            ' text is skipped.
                            Using Paymenthist As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                                If Paymenthist.Rows.Count > 0 Then
                                    dtPayHistory = CDate(Paymenthist.Rows(0).Item("journal_dt").ToString)

                                    ' Val reads the amount from its string form, so an empty value
                                    ' becomes 0.
                                    dPrevPMT = Val(Paymenthist.Rows(0).Item("dr_amt").ToString)
                                    sDateRemarks = Paymenthist.Rows(0).Item("journal_remarks").ToString

                                End If
                            End Using

                        End If
                    End If


                    ' CrAcGSTN is checked by trimmed length. A 15-character value is printed as a
                    ' GSTN, a 10-character value as a PAN, and anything else prints "N/A" with
                    ' "Contact No" instead of "PH No".
                    Dim strSupGSTn As String = ""
                    strSupGSTn = BsItemLedger.Current("CrAcGSTN").ToString

                    ' Each header row has two columns: company details on the left and memo or
                    ' customer details on the right. This first row is 35 + 55 characters, both
                    ' underlined.
                    Dim stnnm As Reports.tDosTbl = .GetClone(L_, "TITLE2", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    Dim stnaddress1 As Reports.tDosTbl = .GetClone(L_)
                    Dim TitTRSL As Reports.tDosTbl = .GetClone(L_)
                    With stnnm
                        .Cols.Add(stnaddress1)
                        .Cols.Add(TitTRSL)
                        .Cols(0).SetColumnAttribs(35, False, 1)
                        .Cols(1).SetColumnAttribs(55, False, 1)

                        .Cols(0).EscCode = eEscPrint.UnderLine
                        .Cols(1).EscCode = eEscPrint.UnderLine
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(1).Align = eHoriAlign.Left

                        .Cols(0).Text = BusinessData.Options.Company.Name
                        ' The memo line joins voucher number, journal date and the computed due
                        ' date.
                        .Cols(1).Text = "Memo No: " & strv_no & " Date:" & strv_dt & " [Due:" & strponot_nm & "]"
                    End With


                    ' This row sets a 45 + 50 layout that the next three rows reuse through
                    ' GetClone of stnaddress2.
                    Dim stnaddress2 As Reports.tDosTbl = .GetClone(L_, "TITLE3", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    Dim stnaddress22 As Reports.tDosTbl = .GetClone(L_)
                    Dim TitTRCL As Reports.tDosTbl = .GetClone(L_)
                    With stnaddress2
                        .Cols.Add(stnaddress22)
                        .Cols.Add(TitTRCL)
                        .Cols(0).SetColumnAttribs(45, False, 1)
                        .Cols(1).SetColumnAttribs(50, False, 1)

                        .Cols(0).EscCode = eEscPrint.Normal
                        .Cols(1).EscCode = eEscPrint.Normal

                        .Cols(1).Align = eHoriAlign.Left


                        .Cols(0).Text = BusinessData.Options.Company.Address1
                        .Cols(1).Text = "Customer: " & strADDDescription & " [" & strRoute & "]"
                    End With

                    Dim stnaddress3 As Reports.tDosTbl = .GetClone(stnaddress2, "TITLE4", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With stnaddress3
                        .Cols(0).Text = BusinessData.Options.Company.Address2
                        .Cols(1).Text = "Address : " & strLESSDescription
                    End With
                    Dim stnaddress4 As Reports.tDosTbl = .GetClone(stnaddress2, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With stnaddress4
                        .Cols(0).Text = BusinessData.Options.Company.tin
                        ' Example: a 15-character value prints "GSTN : <value>: PH No- <phone>". A
                        ' 10-character value prints the same with "PAN" in place of "GSTN".
                        If Len(strSupGSTn.ToString.Trim) = 15 Then
                            .Cols(1).Text = "GSTN : " & strSupGSTn & ": PH No- " & strSchPer
                        ElseIf Len(strSupGSTn.ToString.Trim) = 10 Then
                            .Cols(1).Text = "PAN : " & strSupGSTn & ": PH No- " & strSchPer
                        Else
                            .Cols(1).Text = "GSTN : " & "N/A" & ": Contact No- " & strSchPer
                        End If
                    End With

                    Dim stnaddress34 As Reports.tDosTbl = .GetClone(stnaddress2, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                    With stnaddress34
                        .Cols(0).Text = "DL : " & BusinessData.Options.Company.dl_no
                        .Cols(1).Text = "DL : " & stragtnm
                    End With

                    ' The six header rows are appended in print order: title, name/memo,
                    ' address/customer, address/address, GST line and DL line.
                    .ToTable(t_00)
                    .ToTable(stnnm)
                    .ToTable(stnaddress2)
                    .ToTable(stnaddress3)
                    .ToTable(stnaddress4)
                    .ToTable(stnaddress34)

                    'header
                    Dim sMfr As String = "MFG"
                    Dim sBatch As String = "Batch"
                    Dim sExp As String = "Exp"
                    Dim sItemNm As String = "Description & Pack"
                    Dim sSigned As String = "Qty"
                    Dim sFree As String = "Fr."
                    Dim sHSN As String = "HSN"
                    Dim sMRP As String = "MRP"
                    Dim sBRate As String = "Rate"
                    Dim sDISC As String = "DISC"
                    Dim sGST As String = "GST"
                    Dim sAmt As String = "Amount"

                    ' topLine is a ruled line, placed above and below the column header.
                    Dim topLine As Reports.tDosTbl = .GetLine(0, eHoriAlign.Left)
                    Dim t_Head As Reports.tDosTbl = .GetClone(L_)
                    With t_Head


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

                        ' The twelve column widths add up to 95 (4+10+6+19+7+6+9+8+8+6+4+8).
                        ' Per-row truncation below keeps values inside them: MFG 3, batch 9, name
                        ' 18.
                        .Cols(0).SetColumnAttribs(4, False, 1) 'mfg
                        .Cols(1).SetColumnAttribs(10, False, 1)
                        .Cols(2).SetColumnAttribs(6, False, 1)
                        .Cols(3).SetColumnAttribs(19, 0, 1) 'Item-Desc
                        .Cols(4).SetColumnAttribs(7, 1, 1)
                        .Cols(5).SetColumnAttribs(6, 1, 1)
                        .Cols(6).SetColumnAttribs(9, 1, 1)
                        .Cols(7).SetColumnAttribs(8, 1, 1)
                        .Cols(8).SetColumnAttribs(8, 1, 1)
                        .Cols(9).SetColumnAttribs(6, 1, 1)
                        .Cols(10).SetColumnAttribs(4, 1, 1)
                        .Cols(11).SetColumnAttribs(8, 1, 1)

                        .Cols(0).Text = sMfr
                        .Cols(1).Text = sBatch
                        .Cols(2).Text = sExp
                        .Cols(3).Text = sItemNm
                        .Cols(4).Text = sSigned
                        .Cols(5).Text = sFree
                        .Cols(6).Text = sHSN
                        .Cols(7).Text = sMRP
                        .Cols(8).Text = sBRate
                        .Cols(9).Text = sDISC
                        .Cols(10).Text = sGST
                        .Cols(11).Text = sAmt
                    End With
                    ' The header is framed by the same topLine object on both sides.
                    .ToTable(topLine)
                    .ToTable(t_Head)
                    .ToTable(topLine)

                    ' The title, name/memo, two address rows and the framed column header are
                    ' passed to ToRepeat. The GST and DL header rows are not among them.
                    .ToRepeat(t_00)
                    .ToRepeat(stnnm)
                    .ToRepeat(stnaddress2)
                    .ToRepeat(stnaddress3)

                    .ToRepeat(topLine)
                    .ToRepeat(t_Head)
                    .ToRepeat(topLine)
                    ' t_Head is reused as the template for every item line. Its column texts are
                    ' overwritten for each row and then passed to ToTable again.
                    Dim d_rows As DataRow
                    Dim itot As Integer = 0
                    ' The loop visits every row of the table behind BsItemLedger, not only its
                    ' current row. It expects columns remarks, MFG, mybatch, expdt, nm, qty,
                    ' freeqty, hsn, mrpall, billrate, tradediscpercent, idiscPercent, taxpercent
                    ' and NetAmt.
                    For Each d_rows In BsItemLedger.DataSource.Rows

                        ' Lines with remarks get their description and MRP underlined. The Else
                        ' branch resets both columns to Normal, because the reused t_Head would
                        ' otherwise carry the underline into the following lines.
                        If Len(d_rows("remarks").ToString.Trim) > 0 Then
                            t_Head.Cols(3).EscCode = eEscPrint.UnderLine
                            t_Head.Cols(7).EscCode = eEscPrint.UnderLine

                        Else
                            t_Head.Cols(3).EscCode = eEscPrint.Normal
                            t_Head.Cols(7).EscCode = eEscPrint.Normal
                        End If
                        ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                        ' "ABC" and a gap stays before the next column.
                        If Len(d_rows("MFG").ToString) > 3 Then
                            sMfr = d_rows("MFG").ToString.Substring(0, 3)
                        Else
                            sMfr = d_rows("MFG").ToString
                        End If

                        ' Only the last 9 characters of the batch are kept, so "ABCDEFGHIJK"
                        ' prints as "CDEFGHIJK" in the 10-wide column.
                        sBatch = (Microsoft.VisualBasic.Right(d_rows("mybatch").ToString, 9))

                        ' An empty expiry prints as blank. Otherwise the value is converted to a
                        ' date and shown as two-digit month and two-digit year.
                        If d_rows("expdt").ToString <> "" Then
                            sExp = (CDate(d_rows("expdt")).ToString("MM/yy"))
                        Else
                            sExp = ""
                        End If
                        ' Names longer than 18 characters are cut to 18, leaving one space in the
                        ' 19-wide description column.
                        If Len(d_rows("nm").ToString) > 18 Then
                            sItemNm = d_rows("nm").ToString.Substring(0, 18)
                        Else
                            sItemNm = d_rows("nm").ToString
                        End If

                        sSigned = oReports.Tools.FormatDec(d_rows("qty"), 1)
                        ' Free quantity is printed only when above zero, so lines without free
                        ' goods show an empty cell.
                        sFree = If(d_rows("freeqty") > 0, oReports.Tools.FormatDec(d_rows("freeqty"), 1), "")
                        sHSN = If(d_rows("hsn").ToString.Trim = String.Empty, "", d_rows("hsn").ToString.Trim)
                        sMRP = oReports.Tools.FormatDec(d_rows("mrpall"), 2)
                        sBRate = oReports.Tools.FormatDec(d_rows("billrate"), 2)
                        ' Trade and item discount percentages are added and negated. For example,
                        ' 3 + 5 prints as -8 with two decimals.
                        sDISC = oReports.Tools.FormatDec((d_rows("tradediscpercent") + d_rows("idiscPercent")) * -1, 2)
                        ' The GST rate is printed with no decimals.
                        sGST = oReports.Tools.FormatDec(d_rows("taxpercent"), 0)
                        sAmt = oReports.Tools.FormatDec(d_rows("NetAmt"), 2)

                        With t_Head
                            .Cols(0).Text = sMfr
                            .Cols(1).Text = sBatch
                            .Cols(2).Text = sExp
                            .Cols(3).Text = sItemNm
                            .Cols(4).Text = sSigned
                            .Cols(5).Text = sFree

                            .Cols(6).Text = sHSN

                            .Cols(7).Text = sMRP
                            .Cols(8).Text = sBRate
                            .Cols(9).Text = sDISC
                            .Cols(10).Text = sGST
                            .Cols(11).Text = sAmt


                        End With
                        .ToTable(t_Head)
                    Next
                    ' The summary band starts with a ruled line under the last item.
                    .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                    'T_ROW 1
                    Dim t_total As Reports.tDosTbl = .GetNew
                    With t_total

                        .Cols.Add(.GetNew) 'totItem
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(10, 1, 1)
                        .Cols(1).SetColumnAttribs(10, 1, 1)
                        .Cols(2).SetColumnAttribs(10, 1, 1)
                        .Cols(3).SetColumnAttribs(10, 1, 1)
                        .Cols(4).SetColumnAttribs(10, 1, 1)
                        .Cols(5).SetColumnAttribs(35, 1, 1)
                        .Cols(6).SetColumnAttribs(10, 1, 1)


                        .Cols(0).Text = "TotalItem"
                        .Cols(1).Text = "Taxable"
                        ' For in-state parties the two tax columns are labelled CGST and SGST; for
                        ' other-state parties the second label is left blank and the first reads
                        ' IGST.
                        If isOtherState = False Then
                            .Cols(2).Text = "CGST"
                            .Cols(3).Text = "SGST"
                        Else
                            .Cols(2).Text = "IGST"
                            .Cols(3).Text = ""
                        End If

                        .Cols(4).Text = "GST"
                        .Cols(5).Text = "Amount"
                        .Cols(6).Text = .FormatDec(dNetTotal, 2)
                    End With
                    ' The same t_total object is refilled right after this append to become the
                    ' value row under these labels.
                    .ToSummaryBand(t_total)
                    '' ROW 2
                    With t_total
                        .Cols(0).Text = .FormatDec(itotItem, 0)
                        ' Taxable shows dr_amt from the journal master, not a figure from the
                        ' itemtran aggregates.
                        .Cols(1).Text = .FormatDec(dcrtotbillamt, 2)
                        If isOtherState = False Then
                            ' Tax is split evenly for in-state bills. For example, a tax total of
                            ' 180 prints 90 under CGST and 90 under SGST, and 180 under GST.
                            .Cols(2).Text = .FormatDec(dTotalTax / 2, 2)
                            .Cols(3).Text = .FormatDec(dTotalTax / 2, 2)
                        Else
                            .Cols(2).Text = .FormatDec(dTotalTax, 2)
                            .Cols(3).Text = ""
                        End If

                        .Cols(4).Text = .FormatDec(dTotalTax, 2)

                        ' The last two columns carry the Add label and AddAmt on the same line as
                        ' the tax values.
                        .Cols(5).Text = strADDDesc
                        .Cols(6).Text = .FormatDec(strAddTax, 2)

                    End With
                    .ToSummaryBand(t_total)

                    ' A new row object with a wider third column (20) is used so the "TCS: amount"
                    ' text fits. Its widths still add up to 95.
                    t_total = .GetNew
                    With t_total
                        .Cols.Add(.GetNew) 'totItem
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(10, 1, 1)
                        .Cols(1).SetColumnAttribs(10, 1, 1)
                        .Cols(2).SetColumnAttribs(20, 1, 1)
                        .Cols(3).SetColumnAttribs(10, 1, 1)
                        .Cols(4).SetColumnAttribs(10, 1, 1)
                        .Cols(5).SetColumnAttribs(25, 1, 1)
                        .Cols(6).SetColumnAttribs(10, 1, 1)

                        .Cols(0).Text = "Discount"

                        ' Total discount is printed negated. For example, 9 + 5.4 shows as -14.40.
                        .Cols(1).Text = .FormatDec(Decimal.Multiply(dTotalDisc, -1), 2)

                        .Cols(2).Text = "TCS: " & .FormatDec(decponotamount, 2)
                        .Cols(3).Text = "Free"
                        ' Free is the value of free goods at MRP, summed as mrpall × freeqty.
                        .Cols(4).Text = .FormatDec(dFreeTotal, 2)
                        .Cols(5).Text = strLessDesc
                        .Cols(6).Text = .FormatDec(strLessTax, 2)

                    End With
                    .ToSummaryBand(t_total)
                    ''only row
                    t_total = .GetNew
                    With t_total
                        .Cols.Add(.GetNew) 'totItem
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(50, 1, 1)
                        .Cols(1).SetColumnAttribs(10, 1, 1)
                        .Cols(2).SetColumnAttribs(25, 1, 1)
                        .Cols(3).SetColumnAttribs(10, 1, 1)

                        ' This row pairs the adjustment label and AdjAmt with the round-off
                        ' amount.
                        .Cols(0).Text = stradjdesc 'ADJusted Amount
                        .Cols(1).Text = .FormatDec(stradjAmt, 2)
                        .Cols(2).Text = "Rounded"
                        .Cols(3).Text = .FormatDec(strRoundOffAmt, 2)

                    End With
                    .ToSummaryBand(t_total)

                    .ToSummaryBand(.GetLine(0, eHoriAlign.Left))
                    t_total = .GetNew
                    With t_total
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(58, False, 1)
                        .Cols(1).SetColumnAttribs(27, True, 1)

                        .Cols(2).SetColumnAttribs(10, 1, 1)

                        ' GrossAmt from BsTran is spelled out in words in the 58-wide column and
                        ' printed again as the NET figure.
                        .Cols(0).Text = .NumSpell(Val(strSubTotal))
                        .Cols(1).Text = "NET"
                        .Cols(2).Text = .FormatDec(strSubTotal, 2)

                    End With
                    .ToSummaryBand(t_total)

                    ' The three-column NET row object is reused for the balance/remarks line; only
                    ' its first column gets text.
                    With t_total

                        Dim dLedBalance As Decimal
                        ' With PrintBalanceOnBill on, the party's NetBalance from AccLedgerList is
                        ' fetched; a zero balance leaves dLedBalance at Decimal.Zero.
                        If ModuleMain1.oOPTION1.PrintBalanceOnBill Then
                            dLedBalance = 0.0
                            dLedBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                            If (IsDBNull(dLedBalance)) Then
                            Else
                                If Not dLedBalance = Decimal.Zero Then
                                    dLedBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                                Else
                                    dLedBalance = Decimal.Zero
                                End If
                            End If


                            ' Four outcomes: remarks only when the balance is zero, the balance
                            ' sentence only when remarks are empty, both joined by " :: " when
                            ' both exist, and an empty cell when neither exists. For example, a
                            ' balance of 1500 with no remarks prints "Last ledger Balance is 1500"
                            ' formatted to two decimals.
                            If dLedBalance = Decimal.Zero And Len(strRemarks) > 0 Then
                                .Cols(0).Text = strRemarks
                            ElseIf Len(strRemarks) = 0 And Not dLedBalance = Decimal.Zero Then
                                .Cols(0).Text = "Last ledger Balance is " & .FormatDec(dLedBalance, 2).ToString
                            ElseIf Not dLedBalance = Decimal.Zero And Len(strRemarks) > 0 Then
                                .Cols(0).Text = "Last ledger Balance is " & .FormatDec(dLedBalance, 2).ToString & " :: " & strRemarks
                            Else
                                .Cols(0).Text = ""
                            End If

                        Else
                            ' With the option off, only the journal remarks, if any, are printed
                            ' here.
                            If Len(strRemarks) > 0 Then .Cols(0).Text = strRemarks Else .Cols(0).Text = ""
                        End If


                        .Cols(1).Text = ""

                        .Cols(2).Text = ""

                    End With
                    .ToSummaryBand(t_total)
                    t_total = .GetNew
                    With t_total
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        ' The footer pairs a 60-wide left text with a 35-wide "For" line naming
                        ' the company.
                        .Cols(0).SetColumnAttribs(60, 1, 1)

                        .Cols(1).SetColumnAttribs(35, 1, 1)


                        .Cols(0).Align = eHoriAlign.Left

                        .Cols(0).Text = "Remarks: " & strRemarks
                        ' A non-empty billRemarks option takes priority and is appended to the
                        ' fixed prefix. Otherwise the last payment amount, its date as dd-MM-yyyy
                        ' and its remarks are added when dPrevPMT is above zero. With neither,
                        ' only the prefix is printed.
                        If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Hisab EBA" & ModuleMain1.oOPTION1.billRemarks
                        Else
                            If dPrevPMT > Decimal.Zero Then
                                .Cols(0).Text = "Hisab EBA" & ": Last payment received Rs " & dPrevPMT.ToString & "  Date : " & dtPayHistory.ToString("dd-MM-yyyy") & " " & sDateRemarks
                            Else
                                .Cols(0).Text = "Hisab EBA"
                            End If
                        End If
                        .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                    End With
                    .ToSummaryBand(t_total)

                    ' A row with two empty columns, 55 + 40 wide, is built for spacing at the foot
                    ' of the invoice.
                    t_total = .GetNew
                    With t_total
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(55, 1, 1)

                        .Cols(1).SetColumnAttribs(40, 1, 1)


                        .Cols(0).Align = eHoriAlign.Left

                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                    End With
                    .ToSummaryBand(t_total)

                    ' The same empty row is appended a second time, giving two blank lines.
                    .ToSummaryBand(t_total)

                    ' TableStop closes the table after the last summary row.
                    .TableStop()
                End With
            Catch ex As Exception
                ' Any exception during data reading or layout is handed to clsCommon.ShowError,
                ' and the rest of the layout is skipped.
                clsCommon.ShowError(ex)
            End Try
        End Sub
    End Class
End Namespace
