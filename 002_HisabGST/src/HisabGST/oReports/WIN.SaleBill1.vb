' Builds a printable tax invoice for one sales journal entry and hands it to the WinTable report
' engine. Header values come from the current rows of three binding sources, and item totals, the
' party's last payment, the ledger balance and the bill's creator come from database queries keyed
' on the journal ID and the credit account. The layout is built in a fixed order: a title and four
' header tables, a bold bordered column header, one line per item row, then several summary tables
' and a footer line. TableStop comes last. Many summary cells are reused across rows, with their
' text rewritten between the ToSummary calls, so the order of those assignments decides what
' prints.
Imports HisabSAP.DataMaster

Imports HisabSys.Reports
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports System.Data.SqlClient
Imports HisabSys
Namespace HisabGST.oReports
Partial Public Class WIN

    ''' <summary>
    ''' Reads BsMaster and BsTran only when they are non-null and have rows. BsItemLedger is read
    ''' with no such check, both through its current row (party GSTN, OtherState, RegNo, RouteName)
    ''' and through every row of its DataSource as a DataTable, so it must be set and positioned.
    ''' journalID filters every item and creator query.
    ''' </summary>
    Public Function SaleBill1(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As HisabSys.eRepoStatus
        ' Starts as NA and is returned unchanged at the end, since no step in the method reassigns
        ' it.
        Dim oStatus = HisabSys.eRepoStatus.NA

        ' Page setup for the bill paper. Automatic page numbering is switched off here, but its
        ' prefix, first-page skip and vertical adjustment are still configured. The preview window
        ' closes once the bill is printed.
        Dim oPgSet As New HisabSys.Reports.tPgSettings
        With oPgSet
            .SetPaper(.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            .AutoPgNo.SwithOn = False
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With

        ' Every table below is created through this instance (GetNew, GetClone) and added to it
        ' through ToTable and ToSummary, so all layout calls run inside this With block.
        Dim oRepo As New WinTable(oPgSet, 0, WinTable.eWaitWindType.WaitWind)


        With oRepo

            ' These defaults survive when BsMaster is missing or empty. The memo line then prints
            ' with a blank number and date, and the taxable amount shows zero.
            Dim DrAmt As Decimal = 0
            Dim voucherNo As String = ""
            Dim vdate As String = ""
            Dim remarks As String = ""
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    DrAmt = BsMaster.Current("dr_amt")
                    voucherNo = BsMaster.Current("voucher_id")
                    ' The journal date is turned into display text through the engine's DateAny
                    ' helper rather than a fixed format string.
                    vdate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    remarks = BsMaster.Current("journal_remarks")
                End If
            End If
            ' The integer 0 converts to False. This flag later chooses between a CGST/SGST split
            ' and a single IGST figure in the totals rows.
            Dim OtherState As Boolean = 0
            Dim TaxGrossAmt As Decimal = 0
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim RoundOff As Decimal = 0
            Dim TCSAmount As Decimal = 0
            Dim totGross As Decimal = 0
            Dim ReverseCharge As String = ""
            Dim TypeOfInvoice As String = ""
            Dim RegNo As String = ""
            Dim AddCaption As String = "Add"
            Dim LessCaption As String = "Less"
            Dim RouteName As String = ""
            Dim AdjCaption As String = "Adjustment"
            Dim GSTNo As String = ""
            Dim TotAdj As Decimal = 0
            Dim totalItems As Integer = 0
            Dim totMRP As Decimal = 0
            Dim totcd As Decimal = 0
            Dim totFree As Decimal = 0
            Dim totIcd As Decimal = 0
            Dim totTCd As Decimal = 0
            Dim totDisc As Decimal = 0
            Dim totTax As Decimal = 0
            Dim totTr As Decimal = 0
            Dim gstAmt As Decimal = 0

            ' Now is only a placeholder. The value prints only when the last-payment query finds a
            ' row with a positive amount.
            Dim lastPayDate As DateTime = Now
            Dim lastPayAmt As Decimal = 0
            Dim lastPayRemarks As String = ""

            ' The party's GST identifier is kept as text. Its trimmed length later decides whether
            ' it is labelled GSTN, PAN or N/A.
            GSTNo = BsItemLedger.Current("CrAcGSTN").ToString
            OtherState = BsItemLedger.Current("OtherState")
            RegNo = BsItemLedger.Current("RegNo").ToString
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    ' These fields are assigned straight into Decimal and String variables. Unlike
                    ' TCSamount below, they get no DBNull check, so they must hold values on the
                    ' current row.
                    TaxGrossAmt = BsTran.Current("GrossAmt")
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    TotAdj = BsTran.Current("AdjAmt")
                    RoundOff = BsTran.Current("RoundOffAmt")
                    ReverseCharge = BsTran.Current("T1")
                    TypeOfInvoice = BsTran.Current("T11")
                    totGross = TaxGrossAmt
                    ' A missing TCS amount is treated as zero, so the TCS cell in the adjustment
                    ' row prints 0.00 rather than failing.
                    If IsDBNull(BsTran.Current("TCSamount")) Then
                        TCSAmount = 0
                    Else
                        TCSAmount = BsTran.Current("TCSamount")
                    End If

                    ' One aggregate pass over the journal's item rows. It yields the item count,
                    ' MRP value on total quantity, the sum of net amounts (printed as the gross
                    ' total), trade value billRate*qty, ED value EDamt*qty, free-goods value at
                    ' MRP (mrpall*freeqty) and the summed tax.
                    Dim sqlGetDisc As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                    Using r = oSQL.Run.Reader(sqlGetDisc, eConnString.Bussiness)
                        If r.HasRows Then
                            ' The aggregate returns a single row, so this loop assigns each total
                            ' once.
                            While r.Read
                                totMRP = r("totMRP")
                                gstAmt = r("totAmount")
                                totTr = r("totTrade")
                                totcd = r("totED")
                                totFree = r("totFree")
                                totTax = r("totTax")
                                totalItems = r("totCount")
                            End While
                        End If
                    End Using
                    ' The item discount is computed on the rate net of ED. For example,
                    ' idiscPercent 5, billRate 110, EDamt 10 and qty 4 give 5*(110-10)*4*0.01 =
                    ' 20. The trade discount on the next line uses the same formula with
                    ' TradeDiscPercent.
                    totIcd = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    totTCd = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    ' The sum is printed later as an absolute value, so negative discount
                    ' percentages still show as a positive discount total.
                    totDisc = totIcd + totTCd
                    ' Because the "Add " and "Less " prefixes are always present, those two
                    ' captions never fall back to their defaults below. Only the adjustment
                    ' caption can revert to "Adjustment", when its description is blank.
                    AddCaption = "Add " + BsTran.Current("AddDescription").ToString.Trim
                    LessCaption = "Less " + BsTran.Current("LessDescription").ToString.Trim
                    AdjCaption = BsTran.Current("AdjDescription").ToString.Trim
                    AddCaption = IIf(AddCaption.Length > 0, AddCaption, "Add")
                    LessCaption = IIf(LessCaption.Length > 0, LessCaption, "Less")
                    AdjCaption = IIf(AdjCaption.Length > 0, AdjCaption, "Adjustment")
                    ' Read only inside this branch, so the route stays blank in the header when
                    ' BsTran has no rows.
                    RouteName = BsItemLedger.Current("RouteName")

                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    ' Finds the most recent Receive or Journal entry for the same credit account,
                    ' latest journal date first. It supplies the "last payment" text in the footer
                    ' when no bill remark is configured.
                    Using dt = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If dt.Rows.Count > 0 Then
                            ' The date text is converted back to DateTime on assignment. The
                            ' amount goes through Val, so unparsable or empty text becomes 0, and
                            ' the payment line is then suppressed.
                            lastPayDate = dt.Rows(0).Item("journal_dt").ToString
                            lastPayAmt = Val(dt.Rows(0).Item("dr_amt").ToString)
                            lastPayRemarks = dt.Rows(0).Item("journal_remarks").ToString
                        End If
                    End Using
                    End If
                End If
            End If

            ' fontTitle9 is the base font for most cells. The title font is derived from it
            ' through Font2Font.
            Dim fontTitle9 As New Font("Arial", 9)
            Dim fontTitle As Font = .Font2Font(fontTitle9, 11)

            ' A single-cell table carrying the invoice title, centred, emitted first and repeated
            ' with the header block.
            Dim tdTitle As tDocuTbl = .GetNew
            With tdTitle
                'Title
                .Text = "TAX INVOICE"

                .Font = fontTitle
                .Color = Color.Black
                .Width = 80
                .Align = eHoriAlign.Center
            End With

            'Product Information

            Dim tdQty As tDocuTbl = .GetNew
            ' Each cell defined here serves as both the column-header template and the column of
            ' every item line. tdRem and tdHead are configured but are not added to either table.
            Dim tdFreeQty As tDocuTbl = .GetNew
            Dim tdDesc As tDocuTbl = .GetNew
            Dim tdMfg As tDocuTbl = .GetNew
            Dim tdbatch As tDocuTbl = .GetNew
            Dim tdExpiry As tDocuTbl = .GetNew
            Dim tdHSN As tDocuTbl = .GetNew
            Dim tdMrp As tDocuTbl = .GetNew
            Dim tdRate As tDocuTbl = .GetNew
            Dim tdDisc As tDocuTbl = .GetNew
            Dim tdGST As tDocuTbl = .GetNew
            Dim tdAmt As tDocuTbl = .GetNew
            Dim tdRem As tDocuTbl = .GetNew
            Dim tdHead As tDocuTbl = .GetNew

            With tdQty
                .Text = "Qty."
                .Font = fontTitle9
                .Color = Color.Black
                .Align = HisabSys.eHoriAlign.Right
                .Width = 45
            End With
            With tdFreeQty
                .Text = "Fr."
                .Font = fontTitle9
                .Align = HisabSys.eHoriAlign.Right
                .Color = Color.Black
                .Width = 40
            End With
            With tdDesc
                .Text = "  Description"
                .Font = New Font("Arial", 8)
                .Color = Color.Black
                .Width = 210
            End With
            With tdMfg
                .Text = "MFG"
                .Font = fontTitle9
                .Color = Color.Black
                .Width = 50
            End With
            With tdbatch
                .Text = "Batch"
                .Font = fontTitle9
                .Color = Color.Black
                .Width = 100
            End With
            With tdExpiry
                .Text = "Exp"
                .Font = fontTitle9
                .Width = 39
            End With
            With tdHSN
                .Text = "HSN"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 50
            End With
            With tdMrp
                .Text = "MRP"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 55
            End With
            With tdRate
                .Text = "Rate"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 55
            End With

            With tdDisc
                .Text = "Dis%"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 40
            End With
            With tdGST
                .Text = "GST"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 35
            End With
            With tdAmt
                .Text = "Amount"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With tdRem
                .Text = "Rem"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 5
            End With

            With tdHead
                .Text = "H1"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 1
            End With


            ' Column order here fixes the Cols indices 0 to 11 (Qty, Fr., Description, MFG, Batch,
            ' Exp, HSN, MRP, Rate, Dis%, GST, Amount). Each item line adds the same cells in the
            ' same order and then writes Cols(n) by index, so the two orders must stay identical.
            ' The twelve widths sum to 809.
            Dim tblColHead_Item As tDocuTbl = .GetNew
            With tblColHead_Item
                .Cols.Add(tdQty)
                .Cols.Add(tdFreeQty)
                .Cols.Add(tdDesc)
                .Cols.Add(tdMfg)
                .Cols.Add(tdbatch)
                .Cols.Add(tdExpiry)
                .Cols.Add(tdHSN)
                .Cols.Add(tdMrp)
                .Cols.Add(tdRate)
                .Cols.Add(tdDisc)
                .Cols.Add(tdGST)
                .Cols.Add(tdAmt)

            End With


            'Header info
            Dim tblTitle_1 As tDocuTbl = .GetNew
            Dim tblTitle_2 As tDocuTbl = .GetNew
            Dim tblTitle_3 As tDocuTbl = .GetNew
            Dim tblTitle_4 As tDocuTbl = .GetNew
            Dim tdCompName As tDocuTbl = .GetNew
            Dim tdMemoDet As tDocuTbl = .GetNew
            Dim td2title1 As tDocuTbl = .GetNew
            Dim td2title2 As tDocuTbl = .GetNew
            Dim td3title1 As tDocuTbl = .GetNew
            Dim tdsoldto As tDocuTbl = .GetNew
            Dim tdGSTNo As tDocuTbl = .GetNew
            Dim tdRegDetail As tDocuTbl = .GetNew

            ' Each of the four header tables pairs a 400-wide company cell on the left with a
            ' 100-wide bill cell on the right.
            With tdCompName
                .Text = BusinessData.Options.Company.Name
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            ' Shows the voucher number and formatted date read from BsMaster, or blanks when it
            ' had no row.
            With tdMemoDet
                .Text = "Memo No. " + voucherNo + "  Memo Date : " + vdate
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tblTitle_1
                .Cols.Add(tdCompName)
                .Cols.Add(tdMemoDet)

            End With

            With td2title1
                .Text = BusinessData.Options.Company.Address1
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With td2title2
                ' Prints the T1 field of the transaction row as-is, beside the first address line.
                .Text = ReverseCharge
                .Font = New Font("Arial", 11, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tblTitle_2
                .Cols.Add(td2title1)
                .Cols.Add(td2title2)
            End With

            With td3title1
                .Text = BusinessData.Options.Company.Address2
                .Font = fontTitle9

                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With tdsoldto
                ' Combines the T11 field with the route name. With no transaction row, this reads
                ' " [Route : ]".
                .Text = TypeOfInvoice + " [Route : " + RouteName + "]"

                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tblTitle_3
                .Cols.Add(td3title1)
                .Cols.Add(tdsoldto)
            End With

            With tdGSTNo
                ' The company's DL number and registration number are joined with no separator
                ' between them.
                .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no & BusinessData.Options.Company.reg_no.Trim
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With

            With tdRegDetail
                ' Picks the label by trimmed length. A 15-character value prints as GSTN, a
                ' 10-character value as PAN, and anything else, including blank, prints "GSTN :
                ' N/A". The printed text uses the untrimmed value.
                If Len(GSTNo.ToString.Trim) = 15 Then
                    .Text = "GSTN : " & GSTNo & " ::  DL : " + RegNo
                ElseIf Len(GSTNo.ToString.Trim) = 10 Then
                    .Text = "PAN : " + GSTNo + " ::  DL : " + RegNo
                Else
                    .Text = "GSTN : N/A ::  DL : " + RegNo
                End If

                .Font = fontTitle9

                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With tblTitle_4
                .Cols.Add(tdGSTNo)
                .Cols.Add(tdRegDetail)

            End With


            'bind table begin
            .ToTable(tdTitle, 0)
            ' Emits the header block in order: title, company and memo, address 1 and T1, address
            ' 2 and invoice type, then the GST and DL details.
            .ToTable(tblTitle_1, 0)
            .ToTable(tblTitle_2, 0)
            .ToTable(tblTitle_3, 0)
            .ToTable(tblTitle_4, 0)

            ' The header row is a clone of the item template, restyled with bold text and
            ' top-and-bottom borders on all twelve columns. The template's own settings are not
            ' edited.
            Dim tblColHead As tDocuTbl = .GetClone(tblColHead_Item)
            Dim fontTitleBold As Font = .Font2Font(fontTitle9, FontStyle.Bold)
            With tblColHead
                .Cols(0).Font = fontTitleBold
                .Cols(1).Font = fontTitleBold
                .Cols(2).Font = fontTitleBold
                .Cols(3).Font = fontTitleBold
                .Cols(4).Font = fontTitleBold
                .Cols(5).Font = fontTitleBold
                .Cols(6).Font = fontTitleBold
                .Cols(7).Font = fontTitleBold
                .Cols(8).Font = fontTitleBold
                .Cols(9).Font = fontTitleBold
                .Cols(10).Font = fontTitleBold
                .Cols(11).Font = fontTitleBold
            End With
            With tblColHead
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
            End With
            ' The column header follows the four title tables and is the last table emitted before
            ' the item lines.
            .ToTable(tblColHead, 0)

            ' The same six tables go to ToRepeat in the order they were passed to ToTable.
            .ToRepeat(tdTitle)
            .ToRepeat(tblTitle_1)
            .ToRepeat(tblTitle_2)
            .ToRepeat(tblTitle_3)
            .ToRepeat(tblTitle_4)
            .ToRepeat(tblColHead)

            Dim RowSr As Integer = 0
            ' Every row of the underlying table is printed, not just the current one. Each row
            ' produces exactly one ItemLine.
            For Each BsR As DataRow In BsItemLedger.DataSource.Rows
                'Now columns to draw the item line
                Dim ItemQty As String
                ' Quantities, including free quantity, are formatted to one decimal place.
                ItemQty = .FormatDec(BsR("qty"), 1)
                Dim freeQty As String
                freeQty = .FormatDec(BsR("freeqty"), 1)

                Dim ItemDesc As String
                ' The name is cut to 23 characters behind two spaces of indent, to fit the
                ' 210-wide description column.
                ItemDesc = "  " + Left(BsR("nm").ToString, 23)
                Dim MFG As String
                ' Only the first four characters of the manufacturer are printed. "ABCDEF" becomes
                ' "ABCD", and shorter values print whole.
                If Len(BsR("MFG").ToString) > 4 Then
                    MFG = BsR("MFG").ToString.Substring(0, 4)
                Else
                    MFG = BsR("MFG").ToString

                End If
                Dim BatchNo As String
                ' The batch is trimmed and limited to 12 characters.
                BatchNo = Left(BsR("mybatch").ToString.Trim, 12)
                Dim ExpDt As String
                ' A null expiry gives empty text and prints blank. Otherwise only month and
                ' two-digit year are shown, with the "/" rendered as the current culture's date
                ' separator.
                If BsR("expdt").ToString <> "" Then
                    ExpDt = CDate(BsR("expdt")).ToString("MM/yy")
                Else
                    ExpDt = ""
                End If

                Dim HSN As String
                ' A blank HSN stays empty. Otherwise the trimmed code is cut to 6 characters.
                If BsR("HSN").ToString.Trim = "" Then
                    HSN = ""
                Else
                    HSN = Left(BsR("hsn").ToString.Trim, 6)
                End If
                Dim Mrp As String
                Mrp = .FormatDec(BsR("mrpall"), 2)

                Dim Rate As String
                Rate = .FormatDec(BsR("billrate"), 2)
                Dim discount As String
                ' Trade and item discount percentages are added as magnitudes. Trade -2 and item 3
                ' print as 5.0.
                discount = .FormatDec(Math.Abs(BsR("tradediscpercent")) + Math.Abs(BsR("idiscPercent")), 1)

                Dim gstPer As String
                ' The GST rate is printed with no decimals.
                gstPer = .FormatDec(BsR("taxpercent"), 0)
                Dim Amount As String
                Amount = .FormatDec(BsR("NetAmt"), 2)

                Dim itemrem As String
                itemrem = BsR("remarks").ToString.Trim

                Dim ItemType As String
                ItemType = BsR("DrugType").ToString.Trim
                ' An item with remarks gets underlined description and MRP fonts, and plain fonts
                ' otherwise. The fonts are reset on every row because the same cell objects carry
                ' over from the previous item.
                If Len(itemrem) > 0 Then
                    tdDesc.Font = New Font("Arial", 8, FontStyle.Underline)
                    tdMrp.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    tdDesc.Font = New Font("Arial", 8, FontStyle.Regular)
                    tdMrp.Font = New Font("Arial", 9, FontStyle.Regular)
                End If

                ' A drug type appends its first two letters in brackets after the truncated name.
                ' This bold font replaces the underlined one set above, while the Underline flag
                ' on column 2 below still follows the remarks.
                If Len(ItemType) > 0 Then
                    ItemDesc = "  " + Left(BsR("nm").ToString, 23) + "(" + Left(BsR("DrugType").ToString, 2) + ")"
                    tdDesc.Font = New Font("Arial", 8, FontStyle.Bold)

                End If

                ' The new line is built after this row's font changes. It uses the same twelve
                ' cells in header order so that the index-based writes below land in the matching
                ' columns.
                Dim ItemLine As tDocuTbl = .GetNew
                With ItemLine
                    .Cols.Add(tdQty)
                    .Cols.Add(tdFreeQty)
                    .Cols.Add(tdDesc)
                    .Cols.Add(tdMfg)
                    .Cols.Add(tdbatch)
                    .Cols.Add(tdExpiry)
                    .Cols.Add(tdHSN)
                    .Cols.Add(tdMrp)
                    .Cols.Add(tdRate)
                    .Cols.Add(tdDisc)
                    .Cols.Add(tdGST)
                    .Cols.Add(tdAmt)
                End With
                With ItemLine
                    .Cols(0).Text = ItemQty
                    .Cols(0).DecPlace = 1
                    .Cols(1).Text = freeQty
                    .Cols(1).DecPlace = 1
                    If Len(itemrem) > 0 Then
                        .Cols(2).Underline = True
                    Else
                        .Cols(2).Underline = False
                    End If
                    .Cols(2).Text = ItemDesc
                    .Cols(3).Text = MFG
                    .Cols(4).Text = BatchNo
                    ' Marks the batch text as not numeric, so digit-only batch numbers print as
                    ' text.
                    .Cols(4).SkipAsNumber = True
                    .Cols(5).Text = ExpDt
                    .Cols(6).Text = HSN
                    .Cols(6).DecPlace = 0
                    If Len(itemrem) > 0 Then
                        .Cols(7).Underline = True
                    Else
                        .Cols(7).Underline = False
                    End If
                    .Cols(7).Text = Mrp
                    .Cols(8).Text = Rate
                    .Cols(9).Text = discount
                    .Cols(9).DecPlace = 1
                    .Cols(10).Text = gstPer
                    .Cols(10).DecPlace = 0
                    .Cols(11).Text = Amount

                End With

                .ToTable(ItemLine, 0)

            Next


            ' The first totals block is two rows, captions with a bottom border and then values
            ' with none. Both rows use the same eight cells, six 90 wide, one 160 and one 80, for
            ' a total of 780.
            Dim footAmt As tDocuTbl = .GetNew
            Dim tdtradedisc As tDocuTbl = .GetNew
            Dim tdTotCD As tDocuTbl = .GetNew
            Dim tdTotFree As tDocuTbl = .GetNew
            Dim tdTotGST As tDocuTbl = .GetNew
            Dim tdOtherchrg As tDocuTbl = .GetNew
            Dim tdGrossAmt As tDocuTbl = .GetNew
            Dim tdItmDisc As tDocuTbl = .GetNew

            With footAmt
                .Text = "Tot Items"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tdtradedisc
                .Text = "Taxable Amt"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tdTotCD
                .Text = "Tot ED"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tdTotFree
                .Text = "Tot Free"

                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tdTotGST
                .Text = "Tot GST"

                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With tdOtherchrg
                .Text = ""
                .Width = 90
            End With
            With tdGrossAmt
                .Text = "Gross Total"

                .Align = eHoriAlign.Right
                .Width = 160
            End With

            With tdItmDisc
                ' The trade total set here is overwritten with the net-amount sum before the
                ' caption row is emitted.
                .Text = oRepo.FormatDec(totTr, 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With



            Dim footSummary As tDocuTbl
            footSummary = .GetNew

            With footSummary
                .Cols.Add(footAmt)
                .Cols.Add(tdtradedisc)
                .Cols.Add(tdTotCD)
                .Cols.Add(tdTotFree)
                .Cols.Add(tdTotGST)
                .Cols.Add(tdOtherchrg)
                .Cols.Add(tdGrossAmt)
                .Cols.Add(tdItmDisc)
            End With
            With footSummary
                .Cols(0).CellBorder = eCellBorder.Bottom
                .Cols(1).CellBorder = eCellBorder.Bottom
                .Cols(2).CellBorder = eCellBorder.Bottom
                .Cols(3).CellBorder = eCellBorder.Bottom
                .Cols(4).CellBorder = eCellBorder.Bottom
                .Cols(5).CellBorder = eCellBorder.Bottom
                .Cols(6).CellBorder = eCellBorder.Bottom
                .Cols(7).CellBorder = eCellBorder.Bottom

            End With

            ' GetCasing with ProperWords recases the fixed captions before printing.
            footAmt.Text = oRepo.GetCasing("Tot Items", eStrngCase.ProperWords)
            tdtradedisc.Text = oRepo.GetCasing("Taxable AMT", eStrngCase.ProperWords)
            ' Same-state bills split tax into CGST and SGST columns. Other-state bills show IGST
            ' in the first column and leave the second blank.
            If OtherState = False Then
                tdTotCD.Text = "Tot CGST"
                tdTotFree.Text = "Tot SGST"
            Else
                tdTotCD.Text = "Tot IGST"
                tdTotFree.Text = ""
            End If
            tdTotGST.Text = "Tot GST"


            tdGrossAmt.Text = oRepo.GetCasing("Gross Total", eStrngCase.ProperWords)

            ' The caption row ends with the summed item net amounts under the "Gross Total"
            ' caption.
            tdItmDisc.Text = oRepo.FormatDec(gstAmt, 2)
            .ToSummary(footSummary)

            Dim footSummaryVal As tDocuTbl
            footSummaryVal = .GetNew
            ' The value row reuses the cells of the caption row, so each caption's text is
            ' rewritten below before this row is emitted.
            With footSummaryVal
                .Cols.Add(footAmt)
                .Cols.Add(tdtradedisc)
                .Cols.Add(tdTotCD)
                .Cols.Add(tdTotFree)
                .Cols.Add(tdTotGST)
                .Cols.Add(tdOtherchrg)
                .Cols.Add(tdGrossAmt)
                .Cols.Add(tdItmDisc)
            End With
            With footSummaryVal
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None

            End With

            footAmt.Text = .FormatDec(totalItems, 0)
            ' The taxable amount is the master row's dr_amt, not a sum over the items.
            tdtradedisc.Text = .FormatDec(DrAmt, 2)
            If OtherState = False Then
                ' Tax is halved for the two intra-state columns. A totTax of 180.50 prints 90.25
                ' and 90.25, while an IGST bill prints 180.50 once. The "Tot GST" column always
                ' shows the full total.
                tdTotCD.Text = .FormatDec(totTax / 2, 2)
                tdTotFree.Text = .FormatDec(totTax / 2, 2)
            Else
                tdTotCD.Text = .FormatDec(totTax, 2)
                tdTotFree.Text = ""
            End If
            tdTotGST.Text = .FormatDec(totTax, 2)
            ' The positions used for the gross total in the caption row carry the
            ' additional-charge caption and amount in the value row.
            tdGrossAmt.Text = .GetCasing(AddCaption, eStrngCase.ProperWords)

            tdItmDisc.Text = .FormatDec(AddAmt, 2)
            .ToSummary(footSummaryVal)

            'FOOOT LINE SUMMARY FREE SAMPLE DISC ADJ


            Dim tdDist As tDocuTbl = .GetNew
            Dim tdtotDist As tDocuTbl = .GetNew
            Dim tdDiscTot As tDocuTbl = .GetNew
            Dim tdDiscTot1 As tDocuTbl = .GetNew
            Dim tdTCS As tDocuTbl = .GetNew
            Dim tdTCS1 As tDocuTbl = .GetNew
            Dim tdTCStot As tDocuTbl = .GetNew

            ' This row's seven widths (four 90s, 80, 260, 80) also sum to 780. The "TCS" caption
            ' therefore spans 360 to 440, directly above the TCS amount in the next row, and the
            ' less caption and amount sit above the round-off caption and value.
            With tdDist
                .Text = "Tot Free"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With

            With tdtotDist
                ' Free goods are valued at MRP times free quantity, as summed by the aggregate
                ' query.
                .Text = .FormatDec(totFree, 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With

            With tdDiscTot
                .Text = "Tot Discount"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With tdDiscTot1
                .Text = .FormatDec(Math.Abs(totDisc), 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With

            'TCS
            With tdTCS
                .Text = "TCS"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
                tdTCS.Bold = True
            End With

            With tdTCS1
                ' The less caption and less amount take the last two slots, after the TCS caption.
                .Text = .GetCasing(LessCaption, eStrngCase.ProperWords)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 260
            End With
            With tdTCStot
                .Text = .FormatDec(LessAmt, 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With
            Dim oFtAdjSummary As tDocuTbl
            oFtAdjSummary = .GetNew
            With oFtAdjSummary
                .Cols.Add(tdDist)
                .Cols.Add(tdtotDist)
                .Cols.Add(tdDiscTot)
                .Cols.Add(tdDiscTot1)
                .Cols.Add(tdTCS)
                .Cols.Add(tdTCS1)
                .Cols.Add(tdTCStot)


            End With

            .ToSummary(oFtAdjSummary)

            Dim tdAdj As tDocuTbl = .GetNew
            Dim tdAdjAmt1 As tDocuTbl = .GetNew
            Dim tdROTOT As tDocuTbl = .GetNew
            Dim tdDist2 As tDocuTbl = .GetNew
            Dim tdDist3 As tDocuTbl = .GetNew

            ' The adjustment row's widths, 270 + 90 + 80 + 260 + 80, also total 780, so its
            ' columns align under the row above.
            With tdAdj
                .Text = "Adjustment"
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 270
            End With
            'tot adjustment
            With tdAdjAmt1
                ' These initial texts are replaced after the table is assembled, before it is
                ' emitted: the adjustment total, the TCS amount, "Round Off" and the round-off
                ' value.
                .Text = .FormatDec(Math.Abs(totDisc), 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With

            With tdROTOT
                .Text = .FormatDec(TCSAmount, 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            With tdDist2
                .Text = .FormatDec(LessAmt, 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 260
            End With
            With tdDist3
                .Text = .FormatDec(LessAmt, 2)
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With

            Dim oFtAdjAmtSummary As tDocuTbl
            oFtAdjAmtSummary = .GetNew
            With oFtAdjAmtSummary

                .Cols.Add(tdAdj)
                .Cols.Add(tdAdjAmt1)
                .Cols.Add(tdROTOT)
                .Cols.Add(tdDist2)
                .Cols.Add(tdDist3)

            End With
            tdAdj.Text = .GetCasing(AdjCaption, eStrngCase.ProperWords)
            tdAdjAmt1.Text = .FormatDec(TotAdj, 2)
            tdROTOT.Text = .FormatDec(TCSAmount, 2)
            tdROTOT.Bold = True
            tdDist2.Text = "Round Off"
            tdDist3.Text = .FormatDec(RoundOff, 2)


            .ToSummary(oFtAdjAmtSummary)

            'blank columns
            tdDist.Text = ""
            tdDist.Width = 5
            tdtotDist.Text = ""
            tdtotDist.Width = 5

            'remarks

            With tdDiscTot
                ' The discount caption cell is repurposed as a 600-wide left-aligned remarks cell
                ' for the net-amount row. It starts empty, and that empty text remains when no
                ' branch below sets it.
                .Text = ""
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 600
            End With


            Dim TotBal As Decimal
            ' With balance printing enabled, the credit account's NetBalance is looked up, and
            ' BsMaster must then have a current row. Remarks only print when the balance is 0,
            ' balance only when remarks are empty, and both joined by " :: " when each is present.
            If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then

                TotBal = 0
                TotBal = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                If IsDBNull(TotBal) Then
                ElseIf TotBal <> 0 Then
                    TotBal = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.Bussiness)
                Else
                    TotBal = 0
                End If
                If TotBal = 0 And Len(remarks) > 0 Then
                    tdDiscTot.Text = remarks
                ElseIf Len(remarks) = 0 And TotBal <> 0 Then
                    tdDiscTot.Text = "Last ledger Balance is " & .FormatDec(TotBal, 2).ToString
                ElseIf TotBal <> 0 And Len(remarks) > 0 Then
                    tdDiscTot.Text = "Last ledger Balance is " & .FormatDec(TotBal, 2).ToString + " :: " + remarks
                End If
            Else
                ' With balance printing off, the journal remarks are printed when present.
                If Len(remarks) > 0 Then
                    tdDiscTot.Text = remarks
                Else
                    tdDiscTot.Text = ""
                End If
            End If

            ' The TCS caption cell is reused as a 100-wide net caption, and the less-caption cell
            ' carries the transaction's GrossAmt in bold as the net bill amount.
            tdTCS.Width = 100
            tdTCS.Text = "NETT (Round)"

            tdTCS1.Text = .FormatDec(TaxGrossAmt, 2)
            tdTCS1.Bold = True

            Dim oFtrAmtSummary As tDocuTbl
            oFtrAmtSummary = .GetNew
            With oFtrAmtSummary
                .Cols.Add(tdDiscTot)
                .Cols.Add(tdTCS)
                .Cols.Add(tdTCS1)


            End With

            .ToSummary(oFtrAmtSummary)

            Dim tdPayTerms As tDocuTbl = .GetNew
            Dim tdEOE As tDocuTbl = .GetNew
            Dim tdSign As tDocuTbl = .GetNew

            With tdPayTerms
                ' The same net amount is passed through NumSpell, left-aligned across 445 units,
                ' beside the E. & O. E. note.
                .Text = .NumSpell(Val(TaxGrossAmt))
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 445
            End With
            With tdEOE
                .Text = "E. & O. E."
                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With
            With tdSign
                ' The right-aligned signature line ends in five spaces, which pad it away from the
                ' right edge. No width is set for this cell.
                .Text = "For " + BusinessData.Options.Company.Name + Space(5)
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black

                .Align = eHoriAlign.Right

            End With

            Dim oSignSummary As tDocuTbl
            oSignSummary = .GetNew
            With oSignSummary
                .Cols.Add(tdPayTerms)
                .Cols.Add(tdEOE)
                .Cols.Add(tdSign)
            End With
            .ToSummary(oSignSummary)

            'bottom line

            Dim tdBOTLine As tDocuTbl = .GetNew
            With tdBOTLine

                Dim UserID As Integer = 0
                ' The creator's user ID and creation time come from the journal header, and the
                ' user name is looked up through the master/login connection. A missing name
                ' switches each footer variant below to its shorter form.
                UserID = oSQL.Run.GetValue("Select create_user From journal where hID = " & journalID.ToString, eConnString.Bussiness)
                Dim CreateTime As DateTime = Now
                CreateTime = oSQL.Run.GetValue("Select createTime From journal where hID = " & journalID.ToString, eConnString.Bussiness)
                Dim Username As String = ""

                Username = oSQL.Run.GetValue("Select user_name From usr where user_id = " & UserID.ToString, eConnString.MasterOrLogin)

                ' A configured bill remark takes precedence, and the last-payment text is then
                ' never shown. Without a remark, a positive last payment prints its amount and
                ' dd-MM-yyyy date. If neither applies, the footer shows the preparer and creation
                ' time, or only the fixed prefix when no user name was found.
                If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                    If String.IsNullOrEmpty(Username) Then
                        .Text = "[Powered by Hisab] ::  " + ModuleMain1.oOPTION1.billRemarks
                    Else
                        .Text = "[Powered by Hisab] :: Bill Prepared by : " + Username.ToString.Trim + " ::  " + ModuleMain1.oOPTION1.billRemarks

                    End If

                Else

                    If lastPayAmt > 0 Then
                        If String.IsNullOrEmpty(Username) Then
                            .Text = "[Powered by Hisab] :: Last payment received " & .RsSymbol.ToString & " " & lastPayAmt.ToString & "  Date : " & lastPayDate.ToString("dd-MM-yyyy") & " " & lastPayRemarks
                        Else
                            .Text = "[Powered by Hisab] :: Bill Prepared by : " + Username.ToString.Trim + ":: Last payment received " & .RsSymbol.ToString & " " & lastPayAmt.ToString & "  Date : " & lastPayDate.ToString("dd-MM-yyyy") & " " & lastPayRemarks
                        End If
                    Else
                        If String.IsNullOrEmpty(Username) Then
                            .Text = "[Powered by Hisab]"
                        Else
                            .Text = "[Powered by Hisab] :: Bill Prepared by : " + Username.ToString.Trim + " :: " + CreateTime.ToShortTimeString.ToString
                        End If

                    End If


                End If

                .Font = fontTitle9
                .Color = Color.Black
                .Align = eHoriAlign.Left
                ' The footer is a single 700-wide cell in its own summary table, added after the
                ' signature row.
                .Width = 700
            End With

            'Summary table add to footer
            Dim oFtrSummary As tDocuTbl
            oFtrSummary = .GetNew
            With oFtrSummary
                .Cols.Add(tdBOTLine)

            End With
            .ToSummary(oFtrSummary)

            ' Called once, after the header, item lines and all summary tables have been added.
            .TableStop()
        End With


        Return oStatus


    End Function



End Class
End Namespace
