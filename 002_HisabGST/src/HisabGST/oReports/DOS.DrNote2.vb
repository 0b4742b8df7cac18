' Prints a tax-invoice style bill for one journal entry as a fixed-width text table at 12
' characters per inch. DrNote2 reads header values from the current rows of three binding sources.
' It pulls item totals and discounts from itemtran, the due-day count and ledger balance for the
' credit account, and that account's latest Receive or Journal entry. It then fills the DosTable
' in a fixed order: header rows through ToTable, the same rows through ToRepeat, one detail row
' per item, summary bands through ToSummaryBand, and finally TableStop. Any exception raised along
' the way is handed to ShowError.
Imports HisabSys
Imports HisabSys.Reports
Imports HisabSys.BusinessData
Imports System.Data.SqlClient
Imports HisabSys.DataMaster
Imports HisabGST.HisabError.clsCommon
Namespace HisabGST.oReports
Partial Public Class DOS
    ''' <summary>
    ''' journalGUID must hold a whole number, because CLng converts it for the itemtran queries; the
    ''' raw string also names the DosTable. BsItemLedger's DataSource must be a DataTable, because
    ''' its Rows are walked directly for the detail lines.
    ''' </summary>
    Public Sub DrNote2(journalGUID As String, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource)
        Dim repoStat As eRepoStatus = eRepoStatus.NA
        Try
            Dim PgSettings As New tPgSettings
            With PgSettings

                ' Almost every row below is sized to 95 characters in total (for example 35+60,
                ' 45+50 and 58+27+10); the item row is 93. These widths are meant to fit this
                ' paper at the pitch chosen on the DosTable.
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.TopRight
                End With

            End With
            ' CPI12 sets 12 characters per inch, the pitch that the column widths used below are
            ' counted in.
            Dim oTbl As New DosTable(journalGUID.ToString, PgSettings, eDotPitch.CPI12, 0, 0)
            With oTbl

                .ShowMarginBoundsInPreview = True

                ' The template row is never passed to ToTable. It only supplies default settings
                ' to the header rows cloned from it.
                Dim tblTemplate As tDosTbl = .GetNew()
                With tblTemplate
                    .Text = "Row Template"
                End With

                ' The clone starts left-aligned and normal, and then becomes centred and bold, so
                ' the title line stands out.
                Dim Title1 As tDosTbl = .GetClone(tblTemplate, " TAX INVOICE ", eHoriAlign.Left, eEscPrint.Normal)
                With Title1
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Bold
                    .SkipFullCompress = True
                End With

                Dim IsOtherState As Boolean = False
                Dim BillAmt As Decimal = 0
                Dim VoucherId As String = ""
                Dim MemoDt As String = ""
                Dim DueDt As String = ""
                Dim daysDue As Integer = 0
                ' CrAccID goes through CLng and back to text. Every query that concatenates
                ' crAccKey therefore receives plain digits.
                Dim crAccKey As String = CLng(BsMaster.Current("CrAccID")).ToString
                ' N1 is read as a day count. Val turns a null, empty or non-numeric value into 0,
                ' which makes the due date equal the memo date. With N1 = 30, the due date is the
                ' journal date plus 30 days.
                daysDue = CInt(Val(Convert.ToString(oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & crAccKey))))
                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        ' dr_amt is the figure that appears under "Taxable" in the summary, not
                        ' the itemtran net total.
                        BillAmt = CDec(BsMaster.Current("dr_amt"))
                        VoucherId = CStr(BsMaster.Current("voucher_id"))
                        MemoDt = .Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
                        DueDt = .Tools.DateAny(DateAdd(DateInterval.Day, daysDue, CDate(BsMaster.Current("journal_dt"))))
                    End If
                End If

                Dim DLNO As String = ""
                Dim GSTNO As String = ""
                Dim GrossAmt As Decimal = 0
                Dim AddAmt As Decimal = 0
                Dim LessAmt As Decimal = 0
                Dim RoundOffAmt As Decimal = 0
                Dim T1 As String = ""
                Dim GstToClaim As String = ""
                Dim totItemCount As Integer = 0
                Dim totMRP As Decimal = 0
                Dim totTrade As Decimal = 0
                Dim totED As Decimal = 0
                Dim totFree As Decimal = 0
                Dim totDisc As Decimal = 0
                Dim totTotalDisc As Decimal = 0
                Dim totTax As Decimal = 0
                Dim NetAmount As Decimal = 0
                ' OtherState decides whether the summary shows one IGST figure or splits the tax
                ' into CGST and SGST halves.
                IsOtherState = CBool(BsItemLedger.Current("OtherState"))
                DLNO = BsItemLedger.Current("RegNo").ToString
                Dim journalKey As String = CLng(journalGUID).ToString
                ' This is an aggregate query with no GROUP BY, so it returns one row and the loop
                ' reads it once. If the journal has no item rows, the SUMs come back null, the
                ' CDec calls throw, and control passes to the catch block.
                Dim sql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalKey
                Using drData As SqlDataReader = oSQL.Run.Reader(sql, eConnString.BussinessOrData)
                    If drData.HasRows Then
                        Do While drData.Read
                            totItemCount = CInt(drData("totCount"))
                            totMRP = CDec(drData("totMRP"))
                            NetAmount = CDec(drData("totAmount"))
                            totTrade = CDec(drData("totTrade"))
                            totED = CDec(drData("totED"))
                            totFree = CDec(drData("totFree"))
                            totTax = CDec(drData("totTax"))
                        Loop
                    End If
                End Using
                ' Both discounts apply a percentage to the rate minus EDamt. With idiscPercent 10,
                ' billRate 105, EDamt 5 and qty 2, this gives 10 × 100 × 2 × 0.01 = 20.
                totTotalDisc = CDec(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalKey))
                totDisc = CDec(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalKey))
                ' totalDiscAll adds the item and trade discounts. It is printed with its sign
                ' flipped on the "Discount" line.
                Dim totalDiscAll As Decimal = totTotalDisc + totDisc
                Dim AddDesc As String = "Add"
                Dim LessDesc As String = "Less"
                Dim AdjName As String = ""
                Dim RouteName As String = ""
                Dim remarks As String = ""
                Dim adjAmt As Decimal = 0
                Dim lastPymntDt As Date = Now
                Dim lastPymntAmt As Decimal = 0
                Dim LastRemark As String = ""
                ' The charges, rounding, customer text and adjustment fields all come from
                ' BsTran's current row. If BsTran is empty they stay at 0, "Add", "Less" and
                ' blank.
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        GrossAmt = CDec(BsTran.Current("GrossAmt"))
                        AddAmt = CDec(BsTran.Current("AddAmt"))
                        LessAmt = CDec(BsTran.Current("LessAmt"))
                        RoundOffAmt = CDec(BsTran.Current("RoundOffAmt"))
                        ' T1 is printed after "Customer:" and T11 after "Address :" in the header.
                        T1 = CStr(BsTran.Current("T1"))
                        GstToClaim = CStr(BsTran.Current("T11"))
                        AddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        LessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        ' A blank adjustment description prints as "Adjustment" on the summary
                        ' line.
                        AdjName = BsTran.Current("AdjDescription").ToString.Trim
                        AddDesc = CStr(IIf(AddDesc.Length > 0, AddDesc, "Add"))
                        LessDesc = CStr(IIf(LessDesc.Length > 0, LessDesc, "Less"))
                        AdjName = CStr(IIf(AdjName.Length > 0, AdjName, "Adjustment"))
                        adjAmt = CDec(BsTran.Current("AdjAmt"))
                        RouteName = CStr(BsItemLedger.Current("RouteName"))
                        remarks = CStr(BsMaster.Current("journal_remarks"))
                        ' This fetches the newest entry for the same credit account made from the
                        ' Receive or Journal screen. It feeds the last-payment note in the footer,
                        ' which appears only when no bill remark option is set.
                        Using dta As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & crAccKey & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If dta.Rows.Count > 0 Then
                                lastPymntDt = CDate(dta.Rows(0)("journal_dt").ToString)
                                ' Val turns a non-numeric dr_amt into 0, and a 0 amount hides the
                                ' last-payment note.
                                lastPymntAmt = CDec(Val(dta.Rows(0)("dr_amt").ToString))
                                LastRemark = dta.Rows(0)("journal_remarks").ToString
                            End If
                        End Using
                    End If
                End If
                Dim GSTN As String = ""
                ' The trimmed length of CrAcGSTN picks the label: 15 characters print as GSTN, 10
                ' print as PAN, and anything else prints "N/A".
                GSTN = BsItemLedger.Current("CrAcGSTN").ToString
                Dim title2 As tDosTbl = .GetClone(tblTemplate, "TITLE2", eHoriAlign.Left, eEscPrint.Normal)
                Dim title2_1 As tDosTbl = .GetClone(tblTemplate)
                Dim title2_2 As tDosTbl = .GetClone(tblTemplate)
                ' The company name goes on the left in 35 bold characters. The memo number, memo
                ' date and due date go on the right in 60 characters.
                With title2
                    .Cols.Add(title2_1)
                    .Cols.Add(title2_2)
                    .Cols(0).SetColumnAttribs(35, False)
                    .Cols(1).SetColumnAttribs(60, False)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Right
                    .Cols(0).Text = BusinessData.Options.Company.Name
                    .Cols(1).Text = "Memo No: " & VoucherId & " Date:" & MemoDt & " [Due:" & DueDt & "]"
                End With

                Dim title3 As tDosTbl = .GetClone(tblTemplate, "TITLE3", eHoriAlign.Left, eEscPrint.Normal)
                Dim title3_1 As tDosTbl = .GetClone(tblTemplate)
                Dim title3_2 As tDosTbl = .GetClone(tblTemplate)
                With title3
                    .Cols.Add(title3_1)
                    .Cols.Add(title3_2)
                    .Cols(0).SetColumnAttribs(45, False)
                    .Cols(1).SetColumnAttribs(50, False)
                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Customer: " & T1 & " [" & RouteName & "]"
                End With


                ' title4 and title5 take title3's two-column 45/50 layout and only change the
                ' texts.
                Dim title4 As tDosTbl = .GetClone(title3, "TITLE4", eHoriAlign.Left, eEscPrint.Normal)
                With title4
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " & GstToClaim
                End With

                Dim title5 As tDosTbl = .GetClone(title3, "TITLE5", eHoriAlign.Left, eEscPrint.Normal)
                With title5
                    .Cols(0).Text = BusinessData.Options.Company.tin & "  DL: " & BusinessData.Options.Company.dl_no
                    If Len(GSTN.ToString.Trim) = 15 Then
                        .Cols(1).Text = "GSTN: " & GSTN & "  DL: " & DLNO
                    ElseIf Len(GSTN.ToString.Trim) = 10 Then
                        .Cols(1).Text = "PAN : " & GSTN & "  DL: " & DLNO
                    Else
                        .Cols(1).Text = "GSTN: N/A  DL: " & DLNO
                    End If
                End With
                ' These five rows print once on the first page. Only four of them, Title1 to
                ' title4, are also passed to ToRepeat below; title5 is not.
                .ToTable(Title1)
                .ToTable(title2)
                .ToTable(title3)
                .ToTable(title4)
                .ToTable(title5)
                ''''''Detail Table ''
                Dim MarketedBy As String = "Qty"
                Dim Manufacturer As String = "Fr."
                Dim ProductDet As String = "Description & Pack"
                Dim Packing As String = "MFG"
                Dim SaltPack As String = "Exp"
                Dim ExpDate As String = "Batch"
                Dim Category As String = "HSN"
                Dim BatchNo As String = "MRP"
                Dim HSN As String = "Rate"
                Dim DISC As String = "DISC"
                Dim MRP As String = "GST"
                Dim PercentMRP As String = "Nett"
                Dim Amount As String = "Amount"
                ' spacer is a line row from GetLine. It is placed above and below the column
                ' headings both on the first page and in the repeated header.
                Dim spacer As tDosTbl = .GetLine(0, eHoriAlign.Left)
                Dim Detail2 As tDosTbl = .GetClone(tblTemplate)
                With Detail2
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
                    ' The thirteen widths add up to 93 characters. Their order matches the
                    ' headings assigned to the columns below.
                    .Cols(0).SetColumnAttribs(6, True)
                    .Cols(1).SetColumnAttribs(5, True)
                    .Cols(2).SetColumnAttribs(19, False)
                    .Cols(3).SetColumnAttribs(4, False)
                    .Cols(4).SetColumnAttribs(6, True)
                    .Cols(5).SetColumnAttribs(9, False)
                    .Cols(6).SetColumnAttribs(5, True)
                    .Cols(7).SetColumnAttribs(8, True)
                    .Cols(8).SetColumnAttribs(7, True)
                    .Cols(9).SetColumnAttribs(5, True)
                    .Cols(10).SetColumnAttribs(4, True)
                    .Cols(11).SetColumnAttribs(7, True)
                    .Cols(12).SetColumnAttribs(8, True)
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
                    .Cols(0).Text = MarketedBy
                    .Cols(1).Text = Manufacturer
                    .Cols(2).Text = ProductDet
                    .Cols(3).Text = Packing
                    .Cols(4).Text = SaltPack
                    .Cols(5).Text = ExpDate
                    .Cols(6).Text = Category
                    .Cols(7).Text = BatchNo
                    .Cols(8).Text = HSN
                    .Cols(9).Text = DISC
                    .Cols(10).Text = MRP
                    .Cols(11).Text = PercentMRP
                    .Cols(12).Text = Amount
                End With

                .ToTable(spacer)
                .ToTable(Detail2)
                .ToTable(spacer)
                ' The repeated set is the title rows without title5, then the spacer, the column
                ' headings and another spacer.
                .ToRepeat(Title1)
                .ToRepeat(title2)
                .ToRepeat(title3)
                .ToRepeat(title4)
                .ToRepeat(spacer)
                .ToRepeat(Detail2)
                .ToRepeat(spacer)
                Dim totaldWOCrate As Integer = 0
                ' The loop reads the underlying table's rows directly. Rows print in table order,
                ' whatever sort or filter BsItemLedger applies.
                For Each drData As DataRow In BsItemLedger.DataSource.Rows
                    ' Any MFG longer than 4 characters is cut to its first 5, so "ABCDEFG" prints
                    ' as "ABCDE"; shorter values print unchanged.
                    If Len(drData("MFG").ToString) > 4 Then
                        Packing = drData("MFG").ToString.Substring(0, 5)
                    Else
                        Packing = drData("MFG").ToString
                    End If
                    ' Right keeps the last 11 characters of the batch number, and a shorter batch
                    ' prints whole.
                    ExpDate = Right(drData("mybatch").ToString, 11)
                    If drData("expdt").ToString <> "" Then
                        ' An expiry date prints as a two-digit month, a slash and a two-digit
                        ' year; a blank expdt leaves the column empty.
                        SaltPack = CDate(drData("expdt")).ToString("MM/yy")
                    Else
                        SaltPack = ""
                    End If
                    ' Names are cut to 30 characters so they fit the description column.
                    If Len(drData("nm").ToString) > 30 Then
                        ProductDet = drData("nm").ToString.Substring(0, 30)
                    Else
                        ProductDet = drData("nm").ToString
                    End If
                    MarketedBy = .Tools.FormatDec(CDec(drData("qty")), 1)
                    ' The free quantity appears only when it is positive. These comparisons on raw
                    ' DataRow values rely on late binding.
                    If drData("freeqty") > 0 Then
                        Manufacturer = .Tools.FormatDec(CDec(drData("freeqty")), 1)
                    Else
                        Manufacturer = ""
                    End If
                    ' The check uses the trimmed HSN, but the cut takes the first 8 characters of
                    ' the untrimmed value.
                    If Len(drData("hsn").ToString.Trim) > 8 Then
                        Category = drData("hsn").ToString.Substring(0, 8)
                    Else
                        Category = drData("hsn").ToString
                    End If
                    BatchNo = .Tools.FormatDec(CDec(drData("mrpall")), 2)
                    HSN = .Tools.FormatDec(CDec(drData("billrate")), 2)
                    ' The two discount percents are added and negated, so a trade discount of 5
                    ' and an item discount of 2 print as -7.00.
                    DISC = .Tools.FormatDec(CDec((drData("tradediscpercent") + drData("idiscPercent")) * -1), 2)
                    MRP = .Tools.FormatDec(CDec(drData("taxpercent")), 0)
                    ' The net per unit spreads NetAmt over both paid and free units. NetAmt 100
                    ' with qty 8 and freeqty 2 gives 10.00. The division only happens when the
                    ' divisor is positive; otherwise the column prints "0".
                    If drData("NetAmt") > 0 And drData("qty") + drData("freeqty") > 0 Then
                        PercentMRP = .Tools.FormatDec(CDec(drData("NetAmt") / (drData("qty") + drData("freeqty"))), 2)
                    Else
                        PercentMRP = "0"
                    End If
                    Amount = .Tools.FormatDec(CDec(drData("NetAmt")), 2)
                    ' Detail2 is one row object reused for every item. Each column is reset to
                    ' Normal here, so the bold set for one row with remarks does not carry into
                    ' the next row.
                    With Detail2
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
                        ' Items that have remarks show their description and MRP in bold.
                        If Len(drData("remarks").ToString.Trim) > 0 Then
                            Detail2.Cols(2).EscCode = eEscPrint.Bold
                            Detail2.Cols(7).EscCode = eEscPrint.Bold
                        Else
                            Detail2.Cols(2).EscCode = eEscPrint.Normal
                            Detail2.Cols(7).EscCode = eEscPrint.Normal
                        End If
                        .Cols(0).Text = MarketedBy
                        .Cols(1).Text = Manufacturer
                        .Cols(2).Text = ProductDet
                        .Cols(3).Text = Packing
                        .Cols(4).Text = SaltPack
                        .Cols(5).Text = ExpDate
                        .Cols(6).Text = Category
                        .Cols(7).Text = BatchNo
                        .Cols(8).Text = HSN
                        .Cols(9).Text = DISC
                        .Cols(10).Text = MRP
                        .Cols(11).Text = PercentMRP
                        .Cols(12).Text = Amount
                    End With

                    .ToTable(Detail2)
                Next

                ' The summary starts with a line. SummaryTitle1 is then added twice: first with
                ' the labels and the net total, then with the figures underneath those labels.
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))
                Dim SummaryTitle1 As tDosTbl = .GetNew()
                With SummaryTitle1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(10, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(5).SetColumnAttribs(35, True)
                    .Cols(6).SetColumnAttribs(10, True)
                    .Cols(0).Text = "TotalItem"
                    .Cols(1).Text = "Taxable"
                    ' For a same-state bill the tax columns read CGST, SGST and GST. For an
                    ' other-state bill only IGST is shown and the other two columns are left
                    ' blank.
                    If Not IsOtherState Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                        .Cols(4).Text = "GST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If
                    .Cols(5).Text = "Amount"
                    ' The "Amount" label is paired with NetAmount, the sum of NetAmt over
                    ' itemtran.
                    .Cols(6).Text = .FormatDec(NetAmount, 2)
                End With
                .ToSummaryBand(SummaryTitle1)
                With SummaryTitle1
                    .Cols(0).Text = .FormatDec(CDec(totItemCount), 0)
                    .Cols(1).Text = .FormatDec(CDec(BillAmt), 2)
                    If Not IsOtherState Then
                        ' Tax within the state is split evenly, so totTax 181 prints as 90.50
                        ' CGST, 90.50 SGST and 181.00 GST.
                        .Cols(2).Text = .FormatDec(CDec(totTax / 2), 2)
                        .Cols(3).Text = .FormatDec(CDec(totTax / 2), 2)
                        .Cols(4).Text = .FormatDec(CDec(totTax), 2)
                    Else
                        .Cols(2).Text = .FormatDec(CDec(totTax), 2)
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If

                    .Cols(5).Text = AddDesc
                    .Cols(6).Text = .FormatDec(AddAmt, 2)
                End With

                .ToSummaryBand(SummaryTitle1)
                Dim SummaryTitle2 As tDosTbl = .GetNew()
                With SummaryTitle2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(20, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(10, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(5).SetColumnAttribs(25, True)
                    .Cols(6).SetColumnAttribs(10, True)
                    .Cols(0).Text = "Discount"
                    ' Free is the MRP value of the free units, the sum of mrpall × freeqty. The
                    ' "Tot MRP" figure sits on the next row.
                    .Cols(1).Text = .FormatDec(CDec(totalDiscAll * -1), 2)
                    .Cols(2).Text = "Free"
                    .Cols(3).Text = .FormatDec(CDec(totFree), 2)
                    .Cols(4).Text = "Tot MRP"
                    .Cols(5).Text = LessDesc
                    .Cols(6).Text = .FormatDec(CDec(LessAmt), 2)
                End With
                .ToSummaryBand(SummaryTitle2)
                ' Offsets line up with SummaryTitle2. Column 2 here starts at character 50, right
                ' under "Tot MRP" (20+10+10+10), so totMRP appears below its label. "Rounded"
                ' starts at character 60, below the Less description.
                Dim SummaryTotal2 As tDosTbl = .GetNew()
                With SummaryTotal2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(40, True)
                    .Cols(1).SetColumnAttribs(10, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    .Cols(3).SetColumnAttribs(25, True)
                    .Cols(4).SetColumnAttribs(10, True)
                    .Cols(0).Text = AdjName
                    .Cols(1).Text = .FormatDec(CDec(adjAmt), 2)
                    .Cols(2).Text = .FormatDec(CDec(totMRP), 2)
                    .Cols(3).Text = "Rounded"
                    .Cols(4).Text = .FormatDec(CDec(RoundOffAmt), 2)
                End With
                .ToSummaryBand(SummaryTotal2)
                'real summary
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))
                Dim Summary2_1 As tDosTbl = .GetNew()
                With Summary2_1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(58, False)
                    .Cols(1).SetColumnAttribs(27, True)
                    .Cols(2).SetColumnAttribs(10, True)
                    ' NumSpell writes GrossAmt out in words next to the "NETT" label and the
                    ' numeric GrossAmt.
                    .Cols(0).Text = .NumSpell(Val(GrossAmt))
                    .Cols(1).Text = "NETT"
                    .Cols(2).Text = .FormatDec(CDec(GrossAmt), 2)
                End With
                .ToSummaryBand(Summary2_1)
                ' Summary2_1 is reused for a second line. Its first column carries the balance and
                ' remarks text, and the two figure columns are cleared.
                With Summary2_1
                    Dim ledgbal As Decimal
                    If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
                        ledgbal = 0
                        ' When the option is on, the account's NetBalance from AccLedgerList is
                        ' read for the line below.
                        ledgbal = CDec(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & crAccKey, eConnString.BussinessOrData))
                        If IsDBNull(ledgbal) Then
                        Else
                            If ledgbal <> 0 Then
                                ledgbal = CDec(oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & crAccKey, eConnString.BussinessOrData))
                            Else
                                ledgbal = 0
                            End If
                        End If
                        ' If the balance is zero and remarks are empty, column 0 is cleared.
                        If ledgbal = 0 And Len(remarks) > 0 Then
                            .Cols(0).Text = remarks
                        ElseIf Len(remarks) = 0 And ledgbal <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(ledgbal, 2).ToString
                        ElseIf ledgbal <> 0 And Len(remarks) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(ledgbal, 2).ToString & " :: " & remarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else

                        ' With the balance option off, the line carries the journal remarks or
                        ' nothing.
                        If Len(remarks) > 0 Then
                            .Cols(0).Text = remarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    End If
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With
                .ToSummaryBand(Summary2_1)
                'Remarks
                Dim Summary2_3 As tDosTbl = .GetNew()
                With Summary2_3
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(60, True)
                    .Cols(1).SetColumnAttribs(35, True)
                    .Cols(0).Align = eHoriAlign.Left
                    ' The branches below set the final text. A non-empty billRemarks option wins.
                    ' Otherwise a positive last payment adds the amount, the day-month-year date
                    ' and that entry's remark after the fixed prefix. Otherwise the prefix prints
                    ' alone.
                    .Cols(0).Text = "Remarks: " & remarks
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" & ModuleMain1.oOPTION1.billRemarks
                    Else
                        If lastPymntAmt > 0 Then
                            .Cols(0).Text = "Hisab EBA" & ": Last payment received Rs " & lastPymntAmt.ToString & "  Date : " & lastPymntDt.ToString("dd-MM-yyyy") & " " & LastRemark
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If
                    ' The right column holds "For" plus the company name, 35 characters wide.
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(Summary2_3)
                ' Two blank 55/40 rows close the summary band.
                Dim Summary2_4 As tDosTbl = .GetNew()
                With Summary2_4
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols(0).SetColumnAttribs(55, True)
                    .Cols(1).SetColumnAttribs(40, True)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(Summary2_4)
                .ToSummaryBand(Summary2_4)
                ' TableStop comes after every row and band has been added.
                .TableStop()
            End With
        Catch Ex As Exception
            ' Any failure, including bad conversions of row values, is reported through ShowError.
            ' Whatever was added to the table before the failure stays in it.
            ShowError(Ex)
        End Try
    End Sub
End Class
End Namespace
