' Builds a dot-matrix tax invoice for one sale journal entry with the HisabSys DosTable report
' engine. Header values come from the current rows of the three BindingSources. Totals and
' discounts come from queries on itemtran keyed by the journal ID, and the party's credit days,
' last payment and, optionally, ledger balance are also looked up. Rows are pushed in a fixed
' order: title rows and the item column header go to the table and are also handed to ToRepeat;
' one shared row object is then re-filled and added once per item line; the totals, amount in
' words, remarks and signature rows go to the summary band; TableStop ends the report. Any
' exception raised inside the body goes to the shared error display instead of propagating to the
' caller.
Imports System.Data.SqlClient

Imports HisabSys
Imports HisabSys.Reports

Namespace HisabGST.oReports

    Partial Public Class DOS

        ''' <summary>
        ''' BsMaster must have a current journal row with CrAccID, dr_amt, voucher_id, journal_dt
        ''' and journal_remarks. BsTran's current row supplies the money totals and the party text.
        ''' BsItemLedger's DataSource must expose Rows of DataRow for the bill lines, and its
        ''' current row must carry OtherState, RegNo, Phone, CrAcStateCode, CrAcGSTN and RouteName.
        ''' </summary>
        Public Sub SaleBill7(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource)

            ' One Try covers the whole body, so a failed query or a missing column stops the bill
            ' at that point and the exception goes to ShowError.
            Try
                Dim Status As eRepoStatus = eRepoStatus.NA
                ' The page settings are passed into the DosTable constructor below, so paper,
                ' margins and page numbering have to be set before it is created.
                Dim pgStyle As New HisabSys.Reports.tPgSettings
                With pgStyle
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)

                    With .AutoPgNo
                        ' Automatic page numbering is switched off for this bill, although a
                        ' prefix and an alignment are still assigned.
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = eAutoPgnoAlign.BottomCenter
                    End With
                End With

                ' Every row built below is added to this single DosTable, whose name is the
                ' journal ID as text.
                Dim DosTable As New HisabSys.Reports.DosTable(journalID.ToString, pgStyle, eDotPitch.CPI17)

                With DosTable

                    .ShowMarginBoundsInPreview = True

                    'this is where we declare variables that carry value across the report
                    Dim OtherState As Boolean = False
                    Dim BillAmt As Decimal = 0.0

                    Dim voucherID As String = ""
                    Dim DateBill As String = ""
                    Dim DueDateBill As String = ""
                    Dim crDays As Integer = 0


                    ' Credit days come from N1 of the credit account's accDetails row. A NULL or
                    ' missing value becomes an empty string through Convert.ToString, and Val
                    ' turns that into 0, so the due date then equals the bill date.
                    crDays = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID").ToString)))


                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            ' dr_amt is the bill amount. It is printed at the right end of the
                            ' first summary caption row.
                            BillAmt = BsMaster.Current("dr_amt")

                            voucherID = BsMaster.Current("voucher_id")
                            DateBill = .Tools.DateAny(BsMaster.Current("journal_dt"))
                            ' The due date is the journal date plus crDays calendar days. For
                            ' example, 30 credit days moves a bill dated the 10th of a 31-day
                            ' month to the 9th of the next month.
                            DueDateBill = .Tools.DateAny(DateAdd(DateInterval.Day, crDays, BsMaster.Current("journal_dt")))
                        End If
                    End If

                    'declare row here
                    Dim RowTmpl As tDosTbl = .GetNew
                    ' Rows cloned from this template with GetClone start from its settings, and
                    ' each clone then gets its own text and columns.
                    With RowTmpl
                        .Text = "Row Template"
                    End With

                    Dim TITLE1 As tDosTbl
                    ' This single-cell title reads, for example, "Memo No:S12 TAX INVOICE Date:"
                    ' followed by the formatted date. It is centred and bold, and SkipFullCompress
                    ' is set on it.
                    TITLE1 = .GetClone(RowTmpl, "Memo No:" & voucherID & " TAX INVOICE Date:" & DateBill)
                    With TITLE1
                        .Align = eHoriAlign.Center
                        .EscCode = eEscPrint.Bold
                        .SkipFullCompress = True
                    End With

                    'declare more variables here

                    Dim drugLic As String = ""
                    Dim cuscode As String = ""

                    Dim GrossAmt As Decimal = 0.0
                    Dim AddSum As Decimal = 0.0
                    Dim LessSum As Decimal = 0.0
                    Dim RoundAmt As Decimal = 0.0
                    Dim partyName As String = ""
                    Dim adres1 As String = ""
                    Dim ItemCount As Integer = 0
                    Dim MRP As Decimal = 0.0
                    Dim billRate As Decimal = 0.0
                    Dim DiscAmt As Decimal = 0.0
                    Dim freeSum As Decimal = 0.0
                    Dim discP1 As Decimal = 0.0
                    Dim discP2 As Decimal = 0.0
                    Dim DiscSum As Decimal = 0.0
                    Dim TaxSum As Decimal = 0.0
                    Dim AmtItemTaxable As Decimal = 0.0

                    ' OtherState chooses the tax layout of the summary: False splits the tax into
                    ' CGST and SGST halves, and True shows it as one IGST figure.
                    OtherState = BsItemLedger.Current("OtherState")
                    drugLic = BsItemLedger.Current("RegNo").ToString

                    'now fill the variables and execute them in the band
                    Dim strData As String = ""
                    ' The aggregate query returns one row for the journal. totMRP values the total
                    ' quantity at MRP, totFree values only the free quantity at MRP, and totAmount
                    ' is the sum of NetAmt, which is printed as "Amount" in the summary.
                    strData = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString

                    Using dr As SqlClient.SqlDataReader = DataMaster.oSQL.Run.Reader(strData, eConnString.BussinessOrData)
                        If dr.HasRows Then
                            While dr.Read
                                ItemCount = dr("totCount")
                                MRP = dr("totMRP")
                                AmtItemTaxable = dr("totAmount")
                                billRate = dr("totTrade")
                                ' The EDamt total is read into DiscAmt, but the discount shown on
                                ' the bill comes from discP1 and discP2 below.
                                DiscAmt = dr("totED") 'Ex Duty Amt
                                freeSum = dr("totFree")
                                TaxSum = dr("totTax")
                            End While
                        End If
                    End Using

                    ' Both discounts are taken on the rate less EDamt per unit. For example,
                    ' billRate 100, EDamt 10, qty 2 and idiscPercent 5 give 5 × 90 × 2 × 0.01 = 9;
                    ' discP2 applies the same formula to TradeDiscPercent.
                    discP1 = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    discP2 = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    ' DiscSum is printed negated in the second summary row, so discounts of 9 and
                    ' 3 show as -12.00.
                    DiscSum = discP1 + discP2

                    Dim AddDes As String = "Add"
                    Dim LessDes As String = "Less"
                    Dim AdjDes As String = ""
                    Dim routeName As String = ""
                    Dim remarks As String = ""
                    Dim AdjSum As Decimal = 0.0

                    ' Now is only a default. The date is printed only when a last payment with a
                    ' positive amount is found.
                    Dim lastPayDate As DateTime = Now
                    Dim lastPayAmt As Decimal = 0.0
                    Dim lastPayParticular As String = ""
                    Dim adres2 As String = ""
                    Dim adres3 As String = ""

                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then

                            GrossAmt = BsTran.Current("GrossAmt")
                            AddSum = BsTran.Current("AddAmt")
                            LessSum = BsTran.Current("LessAmt")
                            RoundAmt = BsTran.Current("RoundOffAmt")
                            partyName = BsTran.Current("T1")
                            adres1 = BsTran.Current("T11")
                            adres2 = BsItemLedger.Current("Phone").ToString
                            adres3 = BsItemLedger.Current("CrAcStateCode").ToString

                            ' The "Add " and "Less " prefixes keep these labels from ever being
                            ' empty, so an empty AddDescription prints as "Add ". Only AdjDes,
                            ' which has no prefix, can fall back to its default "Adjustment".
                            AddDes = "Add " & BsTran.Current("AddDescription").ToString.Trim
                            LessDes = "Less " & BsTran.Current("LessDescription").ToString.Trim
                            AdjDes = BsTran.Current("AdjDescription").ToString.Trim
                            AddDes = IIf(AddDes.Length > 0, AddDes, "Add")
                            LessDes = IIf(LessDes.Length > 0, LessDes, "Less")
                            AdjDes = IIf(AdjDes.Length > 0, AdjDes, "Adjustment")
                            AdjSum = BsTran.Current("AdjAmt")
                            routeName = BsItemLedger.Current("RouteName")
                            remarks = BsMaster.Current("journal_remarks")

                            ' The query fetches the newest Receive or Journal entry for the same
                            ' credit account, ordered by journal_dt descending. With no such entry
                            ' the defaults stay in place, and the footer then shows only its fixed
                            ' label.
                            Using dtLast As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where " _
                                                                                & "CrAccID=" & BsMaster.Current("CrAccID").ToString _
                                                                                & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                                If dtLast.Rows.Count > 0 Then
                                    ' The date text is converted implicitly to DateTime, so its
                                    ' parse follows the current culture.
                                    lastPayDate = dtLast.Rows(0).Item("journal_dt").ToString
                                    ' Val turns an empty or non-numeric dr_amt into 0, and an
                                    ' amount of 0 suppresses the last-payment text in the footer.
                                    lastPayAmt = Val(dtLast.Rows(0).Item("dr_amt").ToString)
                                    lastPayParticular = dtLast.Rows(0).Item("journal_remarks").ToString
                                End If
                            End Using
                        End If
                    End If

                    Dim crAcStateCode As String = ""
                    ' Despite its name, this variable holds the party's GSTN field. TITLE4 chooses
                    ' its label by trimmed length: 15 characters print as GSTN, 10 as PAN, and any
                    ' other length as "GSTN : N/A".
                    crAcStateCode = BsItemLedger.Current("CrAcGSTN").ToString
                    '' lines start here

                    Dim TITLE2 As tDosTbl = .GetClone(RowTmpl, "TITLE2")
                    Dim TITLE2col1 As tDosTbl = .GetClone(RowTmpl)
                    Dim TITLE2col2 As tDosTbl = .GetClone(RowTmpl)
                    With TITLE2
                        .Cols.Add(TITLE2col1)
                        .Cols.Add(TITLE2col2)

                        ' TITLE2 is two bold left-aligned cells, 35 and 55 characters wide. The
                        ' company name goes on the left, and the customer with the route in
                        ' brackets goes on the right.
                        .Cols(0).SetColumnAttribs(35, False, 1)
                        .Cols(1).SetColumnAttribs(55, False, 1)


                        .Cols(0).EscCode = eEscPrint.Bold
                        .Cols(1).EscCode = eEscPrint.Bold

                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(1).Align = eHoriAlign.Left

                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Name


                        .Cols(1).Text = "Customer: " & partyName & " [" & routeName & "]"

                    End With

                    Dim TITLE3 As tDosTbl = .GetClone(RowTmpl, "TITLE3")
                    Dim TITLE3col1 As tDosTbl = .GetClone(RowTmpl)
                    Dim TITLE3col2 As tDosTbl = .GetClone(RowTmpl)
                    With TITLE3
                        .Cols.Add(TITLE3col1)
                        .Cols.Add(TITLE3col2)

                        ' The two cells are 45 and 50 wide and use compressed print. TITLE4,
                        ' TITLE5 and TITLE6 are cloned from TITLE3, so they inherit the widths and
                        ' print codes and only their text is changed.
                        .Cols(0).SetColumnAttribs(45, False, 1)
                        .Cols(1).SetColumnAttribs(50, False, 1)


                        .Cols(0).EscCode = eEscPrint.Compressed
                        .Cols(1).EscCode = eEscPrint.Compressed

                        .Cols(1).Align = eHoriAlign.Left

                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address1
                        .Cols(1).Text = "Address : " & adres1
                    End With

                    Dim TITLE4 As tDosTbl = .GetClone(TITLE3, "TITLE4")
                    With TITLE4
                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address2
                        If Len(crAcStateCode.ToString.Trim) = 15 Then
                            .Cols(1).Text = "GSTN : " & crAcStateCode
                        ElseIf Len(crAcStateCode.ToString.Trim) = 10 Then
                            .Cols(1).Text = "PAN : " & crAcStateCode
                        Else
                            .Cols(1).Text = "GSTN : N/A"
                        End If
                    End With

                    Dim TITLE5 As tDosTbl = .GetClone(TITLE3, "TITLE5")
                    With TITLE5
                        .Cols(0).Text = HisabSys.BusinessData.Options.Company.tin
                        .Cols(1).Text = "DL : " & drugLic
                    End With

                    ' TITLE6 is given the same name text as TITLE5, but it is a separate clone
                    ' with its own cells.
                    Dim TITLE6 As tDosTbl = .GetClone(TITLE3, "TITLE5")
                    With TITLE6
                        .Cols(0).Text = "DL : " & HisabSys.BusinessData.Options.Company.dl_no
                        .Cols(1).Text = "Contact No- " & adres2 & " State- " & adres3
                    End With

                    ' All six title rows print once at the top. Only TITLE1 to TITLE4 are passed
                    ' to ToRepeat further down, so TITLE5 and TITLE6 are not included in the
                    ' repeat set.
                    .ToTable(TITLE1)
                    .ToTable(TITLE2)
                    .ToTable(TITLE3)
                    .ToTable(TITLE4)
                    .ToTable(TITLE5)
                    .ToTable(TITLE6)


                    ' f1 to f12 first hold the header captions. Inside the item loop they are
                    ' reused as the cell texts of each line.
                    Dim f1 As String = "MFG"
                    Dim f2 As String = "Batch"
                    Dim f3 As String = "Exp"
                    Dim f4 As String = "Description & Pack"
                    Dim f5 As String = "Qty"
                    Dim f6 As String = "Fr."
                    Dim f7 As String = "HSN"
                    Dim f8 As String = "MRP"
                    Dim f9 As String = "Rate"
                    Dim f10 As String = "DISC"
                    Dim f11 As String = "GST"
                    Dim f12 As String = "Amount"


                    'declare table heading and header columns

                    Dim LINE1 As tDosTbl = .GetLine(0, eHoriAlign.Left)

                    ' tblHead is both the column header and the single row object for every item
                    ' line. Its captions are overwritten by item values once the header has been
                    ' added to the table and to the repeat set.
                    Dim tblHead As tDosTbl = .GetClone(RowTmpl)
                    With tblHead
                        'add columns to table . you are essentailly cloning row TMPL here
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
                        'set column widths

                        .Cols(0).SetColumnAttribs(4, False, 1)
                        ' The twelve widths total 95 characters, which matches every summary row
                        ' and TITLE3. The second argument is True for the numeric columns, Qty
                        ' through Amount, and False for the text columns.
                        .Cols(1).SetColumnAttribs(10, False, 1)
                        .Cols(2).SetColumnAttribs(6, False, 1)
                        .Cols(3).SetColumnAttribs(23, False, 1)
                        .Cols(4).SetColumnAttribs(7, True, 1)
                        .Cols(5).SetColumnAttribs(6, True, 1)
                        .Cols(6).SetColumnAttribs(5, True, 1)
                        .Cols(7).SetColumnAttribs(8, True, 1)
                        .Cols(8).SetColumnAttribs(8, True, 1)
                        .Cols(9).SetColumnAttribs(6, True, 1)
                        .Cols(10).SetColumnAttribs(4, True, 1)
                        .Cols(11).SetColumnAttribs(8, True, 1)

                        .Cols(0).Text = f1
                        .Cols(1).Text = f2
                        .Cols(2).Text = f3
                        .Cols(3).Text = f4
                        .Cols(4).Text = f5
                        .Cols(5).Text = f6
                        .Cols(6).Text = f7
                        .Cols(7).Text = f8
                        .Cols(8).Text = f9
                        .Cols(9).Text = f10
                        .Cols(10).Text = f11
                        .Cols(11).Text = f12
                    End With


                    ' The header is framed by the same full line above and below, and this
                    ' three-row block is repeated through ToRepeat together with the titles.
                    .ToTable(LINE1)
                    .ToTable(tblHead)
                    .ToTable(LINE1)

                    .ToRepeat(TITLE1)
                    .ToRepeat(TITLE2)
                    .ToRepeat(TITLE3)
                    .ToRepeat(TITLE4)

                    .ToRepeat(LINE1)
                    .ToRepeat(tblHead)
                    .ToRepeat(LINE1)

                    'fill rows here. rows have columns just like a table
                    Dim RowNum As Integer = 0
                    ' The loop walks every row of the underlying table in stored order, not just
                    ' the current one. The bold or compressed code is reset on each pass because
                    ' tblHead is shared, so a bold line would otherwise carry over to the lines
                    ' after it.
                    For Each dr As DataRow In BsItemLedger.DataSource.Rows
                        If Len(dr("remarks").ToString.Trim) > 0 Then
                            tblHead.Cols(3).EscCode = eEscPrint.Bold
                            tblHead.Cols(7).EscCode = eEscPrint.Bold
                        Else
                            tblHead.Cols(3).EscCode = eEscPrint.Compressed
                            tblHead.Cols(7).EscCode = eEscPrint.Compressed
                        End If

                        ' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
                        ' "ABC" and a gap stays before the next column.
                        If Len(dr("MFG").ToString) > 3 Then
                            f1 = dr("MFG").ToString.Substring(0, 3)   'company
                        Else
                            f1 = dr("MFG").ToString
                        End If

                        ' Right keeps the last 9 characters of the batch, so "AB1234567890"
                        ' becomes "234567890" and fits the 10-wide column.
                        f2 = Right(dr("mybatch").ToString, 9)
                        ' A NULL expiry gives an empty string here and prints blank. Any other
                        ' value is converted with CDate and printed as two-digit month and
                        ' two-digit year.
                        If dr("expdt").ToString <> "" Then
                            f3 = CDate(dr("expdt")).ToString("MM/yy")   'expDt
                        Else
                            f3 = ""
                        End If

                        ' Product names are cut to 22 characters so they fit the 23-wide
                        ' description column.
                        If Len(dr("nm").ToString) > 22 Then
                            f4 = dr("nm").ToString.Substring(0, 22) 'Product
                        Else
                            f4 = dr("nm").ToString
                        End If

                        f5 = .Tools.FormatDec(dr("qty"), 1)     'qty Nos
                        ' Free quantity is shown only when it is positive, so lines with no free
                        ' goods leave the "Fr." column blank.
                        If (dr("freeqty") > 0) Then
                            f6 = .Tools.FormatDec(dr("freeqty"), 1)     'free qty Nos
                        Else
                            f6 = ""
                        End If

                        ' The length test uses the trimmed code, but the cut takes the first 4
                        ' characters of the raw value. For example, "30049099" prints as "3004".
                        If Len(dr("hsn").ToString.Trim) > 4 Then
                            f7 = dr("hsn").ToString.Substring(0, 4)
                        Else
                            f7 = dr("hsn").ToString
                        End If
                        f8 = .Tools.FormatDec(dr("mrpall"), 2)     'mrp
                        f9 = .Tools.FormatDec(dr("billrate"), 2)     'rate
                        ' DISC is the trade and item discount percents added together and shown as
                        ' negative. For example, 5 and 2 print as -7.00.
                        f10 = .Tools.FormatDec((dr("tradediscpercent") + dr("idiscPercent")) * -1, 2)
                        ' The tax percent is printed with no decimals, for example 12, in the
                        ' 4-wide GST column.
                        f11 = .Tools.FormatDec((dr("taxpercent")), 0)     'GST

                        f12 = .Tools.FormatDec(dr("NetAmt"), 2)   'amount

                        With tblHead
                            .Cols(0).Text = f1
                            .Cols(1).Text = f2
                            .Cols(2).Text = f3
                            .Cols(3).Text = f4
                            .Cols(4).Text = f5
                            .Cols(5).Text = f6
                            .Cols(6).Text = f7
                            .Cols(7).Text = f8
                            .Cols(8).Text = f9
                            .Cols(9).Text = f10
                            .Cols(10).Text = f11
                            .Cols(11).Text = f12
                        End With
                        ' Each item line is added right after tblHead is re-filled. The texts are
                        ' overwritten on the next pass.
                        .ToTable(tblHead)
                    Next

                    ' A full line opens the summary band and separates it from the item lines.
                    .ToSummaryBand(.GetLine())

                    Dim FootBase1Row1 As tDosTbl = .GetNew
                    With FootBase1Row1
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)


                        .Cols(0).SetColumnAttribs(10, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(10, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)
                        .Cols(5).SetColumnAttribs(10, True, 1)
                        .Cols(6).SetColumnAttribs(25, True, 1)
                        .Cols(7).SetColumnAttribs(10, True, 1)


                        ' This first use of FootBase1Row1 is the caption row. The same object is
                        ' then re-filled with values and added a second time.
                        .Cols(0).Text = "TotalItem"
                        .Cols(1).Text = "Amount"

                        If Not OtherState Then
                            .Cols(2).Text = "CGST"
                            .Cols(3).Text = "SGST"
                        Else
                            .Cols(2).Text = "IGST"
                            .Cols(3).Text = ""
                        End If

                        .Cols(4).Text = "MRP"
                        .Cols(5).Text = "Free"
                        .Cols(6).Text = "Taxable"

                        ' The last cell of the caption row carries the bill amount from the
                        ' journal, not a caption.
                        .Cols(7).Text = .FormatDec(BillAmt, 2)

                    End With
                    .ToSummaryBand(FootBase1Row1)

                    With FootBase1Row1
                        .Cols(0).Text = .FormatDec(ItemCount, 0)

                        .Cols(1).Text = .FormatDec(AmtItemTaxable, 2)
                        ' The value row follows the same CGST/SGST or IGST choice as the caption
                        ' row, so the two rows line up.
                        If Not OtherState Then
                            ' Intra-state tax is split evenly. For example, a TaxSum of 180.50
                            ' shows 90.25 under CGST and 90.25 under SGST.
                            .Cols(2).Text = .FormatDec(TaxSum / 2, 2)
                            .Cols(3).Text = .FormatDec(TaxSum / 2, 2)
                        Else
                            .Cols(2).Text = .FormatDec(TaxSum, 2)
                            .Cols(3).Text = ""
                        End If

                        .Cols(4).Text = .FormatDec(MRP, 2)
                        .Cols(5).Text = .FormatDec(freeSum, 2)
                        ' The cell under "Taxable" becomes a label for the total tax printed next
                        ' to it.
                        If Not OtherState Then
                            .Cols(6).Text = "GST"
                        Else
                            .Cols(6).Text = "IGST"
                        End If

                        .Cols(7).Text = .FormatDec(TaxSum, 2)
                    End With
                    .ToSummaryBand(FootBase1Row1)

                    Dim FootBase2Row1 As tDosTbl = .GetNew
                    With FootBase2Row1
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(20, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(20, True, 1)
                        .Cols(3).SetColumnAttribs(10, True, 1)
                        .Cols(4).SetColumnAttribs(25, True, 1)
                        .Cols(5).SetColumnAttribs(10, True, 1)

                        ' The add, less and discount figures come from BsTran and the itemtran
                        ' discount queries. The labels carry the trimmed descriptions from the
                        ' transaction.
                        .Cols(0).Text = AddDes
                        .Cols(1).Text = .FormatDec(AddSum, 2)
                        .Cols(2).Text = LessDes
                        .Cols(3).Text = .FormatDec(LessSum, 2)
                        .Cols(4).Text = "Discount"
                        .Cols(5).Text = .FormatDec(DiscSum * -1, 2)
                    End With
                    .ToSummaryBand(FootBase2Row1)

                    Dim FootBase3Row1 As tDosTbl = .GetNew
                    With FootBase3Row1
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(17, True, 1)
                        .Cols(1).SetColumnAttribs(38, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)
                        .Cols(3).SetColumnAttribs(20, True, 1)
                        .Cols(4).SetColumnAttribs(10, True, 1)

                        ' The print time is appended directly after "Print at" with no space. The
                        ' adjustment and round-off amounts come from BsTran.
                        .Cols(0).Text = "Print at" & TimeOfDay.ToShortTimeString
                        .Cols(1).Text = AdjDes
                        .Cols(2).Text = .FormatDec(AdjSum, 2)
                        .Cols(3).Text = "Rounded"
                        .Cols(4).Text = .FormatDec(RoundAmt, 2)
                    End With
                    .ToSummaryBand(FootBase3Row1)


                    ' A second full line closes the totals block before the amount in words.
                    .ToSummaryBand(.GetLine)

                    'remarks and value here
                    Dim lineBase1 As tDosTbl = .GetNew

                    With lineBase1
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(60, False, 1)
                        .Cols(1).SetColumnAttribs(25, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)

                        ' NumSpell writes GrossAmt in words in the 60-wide cell. GrossAmt also
                        ' appears beside the "NET" label, and it stays 0 when BsTran has no rows.
                        .Cols(0).Text = .NumSpell(Val(GrossAmt)) 'value of first column / 1st col
                        .Cols(1).Text = "NET"     '2nd column / label
                        .Cols(2).Text = .FormatDec(GrossAmt, 2)   'net value


                    End With

                    ' lineBase1 is added here with the net amount and then reused below for the
                    ' remarks or balance line.
                    .ToSummaryBand(lineBase1)


                    With lineBase1

                        ' With PrintBalanceOnBill on, the credit account's NetBalance from
                        ' AccLedgerList, keyed by hID, is combined with the journal remarks. With
                        ' it off, only the remarks are shown.
                        If oOPTION1.PrintBalanceOnBill Then
                            Dim ledgerBalance As Decimal = 0.0

                            ledgerBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                            If IsDBNull(ledgerBalance) Then
                            Else
                                If ledgerBalance <> 0 Then
                                    ledgerBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                                Else
                                    ledgerBalance = 0
                                End If
                            End If

                            ' When the balance is zero and there are no remarks, Cols(0) is
                            ' cleared, so the amount in words set above does not print a second
                            ' time.
                            If ledgerBalance = 0 And Len(remarks) > 0 Then

                                .Cols(0).Text = remarks
                            ElseIf Len(remarks) = 0 And ledgerBalance <> 0 Then
                                ' Four cases are covered: remarks only, balance only, both joined
                                ' by " :: ", or neither, which gives an empty cell.
                                .Cols(0).Text = "Last ledger Balance is " & ledgerBalance.ToString
                            ElseIf ledgerBalance <> 0 And Len(remarks) > 0 Then
                                .Cols(0).Text = "Last ledger Balance is " & ledgerBalance.ToString & " :: " & remarks
                            Else
                                .Cols(0).Text = ""
                            End If
                        Else
                            ' With the balance option off, the row shows the journal remarks, or
                            ' nothing when there are none.
                            If Len(remarks) > 0 Then
                                .Cols(0).Text = remarks
                            Else
                                .Cols(0).Text = ""
                            End If

                        End If

                        ' These cells are cleared because the row still holds "NET" and the net
                        ' amount from its first use.
                        .Cols(1).Text = ""
                        .Cols(2).Text = ""

                    End With

                    .ToSummaryBand(lineBase1)


                    Dim footer2A As tDosTbl = .GetNew
                    With footer2A

                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(60, True, 1)
                        .Cols(1).SetColumnAttribs(35, True, 1)

                        .Cols(0).Align = eHoriAlign.Left

                        .Cols(0).Text = "Remarks: " & remarks

                        ' A non-empty billRemarks option takes precedence and is appended directly
                        ' after a fixed label. Otherwise the last payment found above is shown
                        ' when its amount is positive, and the plain label is shown when it is
                        ' not.
                        If Len(oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks
                        Else
                            If lastPayAmt > 0 Then
                                ' The payment date is printed as day-month-year with dashes,
                                ' followed by that entry's remarks.
                                .Cols(0).Text = "Hisab EBA: Last payment received Rs " _
                                    & lastPayAmt.ToString & "  Date : " & lastPayDate.ToString("dd-MM-yyyy") & " " & lastPayParticular
                            Else
                                .Cols(0).Text = "Hisab EBA"
                            End If
                        End If
                        ' The right cell is the "For <company name>" signature line.
                        .Cols(1).Text = "For " & HisabSys.BusinessData.Options.Company.Name

                    End With

                    .ToSummaryBand(footer2A)


                    Dim footer3A As tDosTbl = .GetNew
                    With footer3A

                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(55, True, 1)
                        .Cols(1).SetColumnAttribs(40, True, 1)

                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(0).Text = ""
                        .Cols(1).Text = ""

                    End With
                    ' The empty two-cell row is added twice, giving two blank lines at the end of
                    ' the summary.
                    .ToSummaryBand(footer3A)
                    .ToSummaryBand(footer3A)
                    ' TableStop comes after all table, repeat and summary rows have been added.
                    .TableStop()

                End With


            Catch ex As Exception
                ' The error is shown through the shared handler and the method then returns
                ' normally.
                HisabError.clsCommon.ShowError(ex)

            End Try


        End Sub

    End Class

End Namespace
