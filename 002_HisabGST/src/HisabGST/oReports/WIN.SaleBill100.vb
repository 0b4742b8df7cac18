' Builds and prints the GST tax invoice for one sale journal using the WinTable report engine.
' SaleBill100 reads header values from the master, transaction and item-ledger binding sources and
' runs aggregate SQL over itemtran for the journal. It then emits tables in a fixed order: the
' IRN/title band, the company and buyer rows, a bold bordered column header, one row per item,
' five totals lines, the amount in words and a footer. Header tables go through ToTable and then
' ToRepeat, items through ToTable, and totals through ToSummary, with TableStop as the last call.
' Several cell objects are reused across totals lines with their text changed between calls, so
' the order of assignments and ToSummary calls matters.
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports HisabSys
Imports HisabSys.ModuleSystem
Imports HisabSys.Reports
Imports System.Data.SqlClient
Imports DevExpress.LookAndFeel
Imports System.Math
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

Namespace HisabGST.oReports

    Partial Public Class WIN

        ''' <summary>
        ''' Takes the journal ID and three binding sources positioned on the bill to print.
        ''' BsItemLedger must have a current row and a DataTable as its DataSource, because both are
        ''' read without a guard. BsMaster and BsTran may be Nothing or empty, which leaves their
        ''' values at the defaults declared below. The result is mStatus, which no path assigns
        ''' after its declaration, so callers always receive eRepoStatus.NA.
        ''' </summary>
        Public Function SaleBill100(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
            Dim mStatus As eRepoStatus = eRepoStatus.NA
            ' Page settings are completed before the WinTable is constructed from pgS: HisabBill
            ' paper, four margins, AutoPgNo switched off, and ClosePreviewAfterPrint set.
            Dim pgS = New tPgSettings
            With pgS
                Call .SetPaper(.Papers.HisabBill)
                Call .SetMargins(5, 10, 55, 30)
                With .AutoPgNo
                    .SwithOn = False
                    .SkipPage1 = True
                    .Prefix = "Page :" : .AdjustY = 20
                End With
                .ClosePreviewAfterPrint = True

            End With

            ' Everything below runs inside With T, so bare calls such as .ToTable, .FormatDec and
            ' .GetNew go to this WinTable; the few T.-prefixed calls reach the same object.
            Dim T As WinTable = New WinTable(pgS, 0, WinTable.eWaitWindType.WaitWind)
            With T
                Dim DrAmt As Decimal = 0
                Dim VoucherId As String = ""
                Dim billDt As String = ""
                Dim rMrk As String = ""

                ' Master values are read only when a current row exists. Otherwise DrAmt stays 0
                ' and prints as Taxable Amt, VoucherId and billDt print empty in the memo line,
                ' and rMrk stays empty, so no journal remark reaches the last totals line.
                If Not BsMaster Is Nothing Then
                    If BsMaster.Count > 0 Then
                        DrAmt = BsMaster.Current("dr_amt")
                        VoucherId = BsMaster.Current("voucher_id")
                        billDt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        rMrk = BsMaster.Current("journal_remarks")
                    End If
                End If
                ' These totals keep their defaults whenever BsTran is Nothing or empty, because
                ' every assignment to them, including the itemtran queries, sits inside the BsTran
                ' check. An empty transaction source therefore prints zero totals, the plain
                ' Add/Less/Adjustment labels and no last-payment text in the footer.
                Dim bIGState As Boolean = False
                Dim totNettAmount As Decimal = 0
                Dim totVAT As Decimal = 0
                Dim totLess As Decimal = 0
                Dim totRounded As Decimal = 0
                Dim TcsAmount As Decimal = 0
                Dim gTot As Decimal = 0
                Dim ZSt As String = ""
                Dim sAcNm As String = ""
                Dim sDL As String = ""
                Dim bAdd As String = "Add"
                Dim bLess As String = "Less"
                Dim sAdhar As String = ""
                Dim ADJ As String = "Adjustment"
                Dim sSan As String = ""
                Dim totAdj As Decimal = 0.0
                Dim tId As Integer = 0
                Dim tDscSurCharge As Decimal = 0
                Dim tED As Decimal = 0
                Dim tFree As Decimal = 0
                Dim sPer1 As Decimal = 0
                Dim sPer2 As Decimal = 0
                Dim totDisc As Decimal = 0
                Dim tTax As Decimal = 0
                Dim tTrd As Decimal = 0.0
                Dim tNtAmt As Decimal = 0
                ' dLastBal starts at the current time and is replaced only when a Receive or
                ' Journal entry is found. The footer prints it only when nLastBal is above zero,
                ' so this starting value never appears on its own.
                Dim dLastBal As Date = Now
                Dim nLastBal As Decimal = 0.0
                Dim sRemLastBal As String = ""

                ' These item-ledger fields are read with no check on BsItemLedger. OtherState
                ' picks the tax layout: True prints a single IGST total, and False splits GST into
                ' CGST and SGST halves.
                sSan = BsItemLedger.Current("CrAcGSTN").ToString
                bIGState = BsItemLedger.Current("OtherState")
                sDL = BsItemLedger.Current("RegNo").ToString

                If Not BsTran Is Nothing Then
                    If BsTran.Count > 0 Then
                        ' The transaction row supplies the printed money figures. GrossAmt becomes
                        ' the NETT (Round) amount and the amount in words, AddAmt the Add line,
                        ' LessAmt the Less line, AdjAmt the adjustment line and RoundOffAmt the
                        ' Round Off cell.
                        totNettAmount = BsTran.Current("GrossAmt")
                        totVAT = BsTran.Current("AddAmt")
                        totLess = BsTran.Current("LessAmt")
                        totAdj = BsTran.Current("AdjAmt")
                        'round off
                        totRounded = BsTran.Current("RoundOffAmt")
                        ZSt = BsTran.Current("T1")
                        sAcNm = BsTran.Current("T11")
                        gTot = totNettAmount
                        ' TCSamount is tested with IsDBNull first because assigning DBNull
                        ' directly to a Decimal throws InvalidCastException.
                        If IsDBNull(BsTran.Current("TCSamount")) Then
                            TcsAmount = 0.0
                        Else
                            TcsAmount = BsTran.Current("TCSamount")
                        End If

                        ' One aggregate query over itemtran for this journal supplies the totals.
                        ' totCount feeds Tot Items, totAmount the Gross Total, totTax every GST
                        ' figure and totFree the Tot Free cell. An aggregate without GROUP BY
                        ' returns a single row, so the loop assigns each variable once.
                        Dim S0 As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                        Using rd As System.Data.SqlClient.SqlDataReader = oSQL.Run.Reader(S0, eConnString.BussinessOrData)
                            If rd.HasRows = True Then
                                Do While rd.Read
                                    tId = rd.Item("totCount")
                                    tDscSurCharge = rd.Item("totMRP")
                                    tNtAmt = rd.Item("totAmount")
                                    tTrd = rd.Item("totTrade")
                                    tED = rd.Item("totED")
                                    tFree = rd.Item("totFree")
                                    tTax = rd.Item("totTax")
                                Loop
                            End If
                        End Using
                        ' Discounts are computed as money rather than read from a column: each
                        ' percentage is applied to (billRate − EDamt) × qty. Example: idiscPercent
                        ' 5, TradeDiscPercent 2, billRate 100, EDamt 0 and qty 10 give sPer1 = 5 ×
                        ' 100 × 10 × 0.01 = 50 and sPer2 = 20. totDisc is then 70 and prints as
                        ' its absolute value under Tot Discount.
                        sPer1 = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                        sPer2 = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                        totDisc = sPer1 + sPer2
                        ' The Add and Less labels get their prefix before the Length test, so a
                        ' blank AddDescription yields "Add " followed by nothing. ADJ has no
                        ' prefix, so it falls back to "Adjustment" when AdjDescription trims to
                        ' empty.
                        bAdd = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        bLess = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        ADJ = BsTran.Current("AdjDescription").ToString.Trim
                        bAdd = IIf(bAdd.Length > 0, bAdd, "Add")
                        bLess = IIf(bLess.Length > 0, bLess, "Less")
                        ADJ = IIf(ADJ.Length > 0, ADJ, "Adjustment")

                        ' RouteName is printed in brackets after the account name in the buyer
                        ' cell, as "[Route : …]".
                        sAdhar = BsItemLedger.Current("RouteName")

                        ' Finds the buyer's latest Receive or Journal entry for the footer. Without a
                        ' master row, or when nothing is found, dLastBal stays Now and nLastBal stays 0.
                        If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                        ' top(1) with journal_dt descending returns the most recent Receive or
                        ' Journal entry for the buyer's CrAccID. Its date, amount and remarks feed
                        ' the footer's last-payment text. Val reads dr_amt leniently, so a NULL
                        ' amount becomes 0, and the footer then omits that text.
                        Using DT As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If DT.Rows.Count > 0 Then
                                dLastBal = DT.Rows(0).Item("journal_dt").ToString
                                nLastBal = Val(DT.Rows(0).Item("dr_amt").ToString)
                                sRemLastBal = DT.Rows(0).Item("journal_remarks").ToString
                            End If
                        End Using
                        End If
                    End If
                End If

                '===== SET FONT VARIABLES ===========
                Dim BaseFont As Font = New Font("Arial", 9, FontStyle.Regular)
                Dim Font2 As Font = .Font2Font(BaseFont, 11.0!)

                '==== PRINT FIRST TABLE OF INVOICE NO & NAME ETC.

                Dim strIRN As String = ""
                ' strIRN is used twice. It is printed after "IRN : ", and its trimmed form is the
                ' file name of a PNG under the photos folder of the home path from
                ' SystemData.Master, which is loaded into the title band's image cell.
                strIRN = oSQL.Run.GetValue("select T2 from ItemLedgerForSaleBillPrint WHERE journalID = " & journalID.ToString, eConnString.BussinessOrData)

                Dim Img As Image = ZENVAREX.Images.GetImage(SystemData.Master.HisabHome & "photos\" & strIRN.Trim & ".png", True)

                ' The title band is one three-cell table laid out left to right: the title (width
                ' 125), the IRN text (550) and the image cell (125). It is placed with ToTable
                ' before the company rows.
                Dim GSTtable As tDocuTbl = .GetNew
                Dim GSTtitle As tDocuTbl = .GetNew
                Dim GSTirn As tDocuTbl = .GetNew
                Dim GSTimage As tDocuTbl = .GetNew

                With GSTtitle
                    .Text = "TAX INVOICE"
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                    .Color = Color.Black
                    .Width = 125
                    .Align = eHoriAlign.LEFT
                End With
                With GSTirn
                    .Text = "IRN : " & strIRN.Trim
                    .Font = BaseFont
                    .Color = Color.Black
                    .Align = eHoriAlign.LEFT
                    .Width = 550
                End With
                With GSTimage
                    .ToImage(Img, 0, 100, 100)
                    .Width = 125
                End With
                With GSTtable
                    .Cols.Add(GSTtitle)
                    .Cols.Add(GSTirn)
                    .Cols.Add(GSTimage)
                End With
                T.ToTable(GSTtable, 0)

                ' The twelve cells added to HeaderGrid define the item grid. HeaderGrid and every
                ' item row add them in the same order, so Cols(0) to Cols(11) always mean Qty,
                ' Free, Description, MFG, Batch, Exp, HSN, MRP, Rate, Dis%, GST and Amount, and
                ' reordering the Cols.Add calls would shift every indexed assignment. Their widths
                ' add up to 809.
                Dim QtyHead As tDocuTbl = .GetNew
                Dim FreeHead As tDocuTbl = .GetNew
                Dim DescHead As tDocuTbl = .GetNew
                Dim MfrHead As tDocuTbl = .GetNew
                Dim BatchHead As tDocuTbl = .GetNew
                Dim ExpHead As tDocuTbl = .GetNew
                Dim hsnHead As tDocuTbl = .GetNew
                Dim mrpHead As tDocuTbl = .GetNew
                Dim rateHead As tDocuTbl = .GetNew
                Dim DiscHead As tDocuTbl = .GetNew
                Dim TaxHead As tDocuTbl = .GetNew
                Dim AmountHead As tDocuTbl = .GetNew
                Dim rmkHead As tDocuTbl = .GetNew
                Dim H1Head As tDocuTbl = .GetNew

                With QtyHead
                    .Text = "Qty." : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 45
                End With
                With FreeHead
                    .Text = "Fr." : .Font = BaseFont : .Align = eHoriAlign.RIGHT : .Color = Color.Black : .Width = 40
                End With
                With DescHead
                    .Text = "  Description" : .Font = New Font("Arial", 8, FontStyle.Regular) : .Color = Color.Black : .Width = 210
                End With
                With MfrHead
                    .Text = "MFG" : .Font = BaseFont : .Color = Color.Black : .Width = 50
                End With
                With BatchHead
                    .Text = "Batch" : .Font = BaseFont : .Color = Color.Black : .Width = 100
                End With
                With ExpHead
                    .Text = "Exp" : .Font = BaseFont : .Width = 39
                End With
                With hsnHead
                    .Text = "HSN" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 50
                End With
                With mrpHead
                    .Text = "MRP" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 55
                End With
                With rateHead
                    .Text = "Rate" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 55
                End With
                With DiscHead
                    .Text = "Dis%" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 40
                End With
                With TaxHead
                    .Text = "GST" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 35
                End With
                With AmountHead
                    .Text = "Amount" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 90
                End With
                With rmkHead
                    .Text = "Rem" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 5
                End With
                With H1Head
                    .Text = "H1" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 1
                End With

                Dim HeaderGrid As tDocuTbl = .GetNew
                With HeaderGrid
                    .Cols.Add(QtyHead)
                    .Cols.Add(FreeHead)
                    .Cols.Add(DescHead)
                    .Cols.Add(MfrHead)
                    .Cols.Add(BatchHead)
                    .Cols.Add(ExpHead)
                    .Cols.Add(hsnHead)
                    .Cols.Add(mrpHead)
                    .Cols.Add(rateHead)
                    .Cols.Add(DiscHead)
                    .Cols.Add(TaxHead)
                    .Cols.Add(AmountHead)
                End With

                Dim HeadLeft1L2R As tDocuTbl = .GetNew
                Dim HeadLeft3L3R As tDocuTbl = .GetNew
                Dim HeadLeft4L5R As tDocuTbl = .GetNew
                Dim HeadLeft6L1R As tDocuTbl = .GetNew

                Dim HeadLeft1 As tDocuTbl = .GetNew
                Dim HeadLeft2 As tDocuTbl = .GetNew
                Dim HeadLeft3 As tDocuTbl = .GetNew
                Dim HeadLeft3R As tDocuTbl = .GetNew
                Dim HeadLeft4 As tDocuTbl = .GetNew
                Dim HeadLeft5 As tDocuTbl = .GetNew
                Dim HeadLeft6 As tDocuTbl = .GetNew
                Dim HeadRight2 As tDocuTbl = .GetNew

                With HeadLeft1
                    .Text = BusinessData.Options.Company.Name : .Font = New Font("Arial", 12, FontStyle.Bold) : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 400
                End With
                With HeadLeft2
                    .Text = "Memo No. " & VoucherId & "  Memo Date : " & billDt : .Font = New Font("Arial", 11, FontStyle.Bold) : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 100
                End With

                With HeadLeft1L2R
                    .Cols.Add(HeadLeft1)
                    .Cols.Add(HeadLeft2)
                End With

                With HeadLeft3
                    .Text = BusinessData.Options.Company.Address1 : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 400
                End With
                With HeadLeft3R
                    .Text = ZSt : .Font = New Font("Arial", 11, FontStyle.Bold) : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 100
                End With

                With HeadLeft3L3R
                    .Cols.Add(HeadLeft3)
                    .Cols.Add(HeadLeft3R)
                End With

                With HeadLeft4
                    .Text = BusinessData.Options.Company.Address2 : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 400
                End With
                With HeadLeft5
                    .Text = sAcNm & " [Route : " & sAdhar & "]" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 100
                End With
                With HeadLeft4L5R
                    .Cols.Add(HeadLeft4)
                    .Cols.Add(HeadLeft5)
                End With

                With HeadLeft6
                    ' The company DL text joins dl_no and the trimmed reg_no with no separator
                    ' between them.
                    .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no & BusinessData.Options.Company.reg_no.Trim : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 400
                End With

                With HeadRight2
                    ' The trimmed length of CrAcGSTN decides the label. 15 characters prints the
                    ' value as GSTN, 10 prints it as PAN, and any other length prints "GSTN :
                    ' N/A". The untrimmed value is what gets printed, and the DL part follows in
                    ' every case.
                    If Len(sSan.ToString.Trim) = 15 Then
                        .Text = "GSTN : " & sSan & " | DL : " & sDL
                    ElseIf Len(sSan.ToString.Trim) = 10 Then
                        .Text = "PAN : " & sSan & " | DL : " & sDL
                    Else
                        .Text = "GSTN : N/A | DL : " & sDL
                    End If
                    .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 100
                End With
                With HeadLeft6L1R
                    .Cols.Add(HeadLeft6)
                    .Cols.Add(HeadRight2)
                End With

                .ToTable(HeadLeft1L2R, 0)
                .ToTable(HeadLeft3L3R, 0)
                .ToTable(HeadLeft4L5R, 0)
                .ToTable(HeadLeft6L1R, 0)

                ' CloneHead, obtained from HeaderGrid through GetClone, is the column header
                ' actually placed on the page; HeaderGrid itself is never passed to ToTable. Each
                ' of CloneHead's twelve cells gets FontHead and a border made by adding Top and
                ' Bottom into one eCellBorder value.
                Dim CloneHead As tDocuTbl = .GetClone(HeaderGrid)
                Dim FontHead As Font = .Font2Font(BaseFont, FontStyle.Bold)
                With CloneHead
                    .Cols(0).Font = FontHead
                    .Cols(1).Font = FontHead
                    .Cols(2).Font = FontHead
                    .Cols(3).Font = FontHead
                    .Cols(4).Font = FontHead
                    .Cols(5).Font = FontHead
                    .Cols(6).Font = FontHead
                    .Cols(7).Font = FontHead
                    .Cols(8).Font = FontHead
                    .Cols(9).Font = FontHead
                    .Cols(10).Font = FontHead
                    .Cols(11).Font = FontHead

                End With

                With CloneHead
                    .Cols(0).CellBorder = eCellBorder.Top + eCellBorder.Bottom

                    .Cols(1).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(2).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(3).CellBorder = eCellBorder.Top + eCellBorder.Bottom

                    .Cols(4).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(5).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(6).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(7).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(8).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(9).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(10).CellBorder = eCellBorder.Top + eCellBorder.Bottom
                    .Cols(11).CellBorder = eCellBorder.Top + eCellBorder.Bottom

                End With

                .ToTable(CloneHead, 0)

                ' After the header tables have been placed once with ToTable, the same six tables
                ' are handed to ToRepeat in the order they were printed.
                .ToRepeat(GSTtable)
                .ToRepeat(HeadLeft1L2R)
                .ToRepeat(HeadLeft3L3R)
                .ToRepeat(HeadLeft4L5R)
                .ToRepeat(HeadLeft6L1R)
                .ToRepeat(CloneHead)
                '---- LINES OF ITEMS
                Dim Cnt As Integer = 0
                '========== LINES OF PRODUCTS ================
                For Each DRow As DataRow In BsItemLedger.DataSource.Rows


                    ' Rows come from the DataTable behind BsItemLedger, so every row is printed in
                    ' table order and any Filter or Sort set on the BindingSource is not applied.
                    ' Quantity and free quantity are formatted to one decimal place.
                    Dim Qty As String = .FormatDec(DRow.Item("qty"), 1)
                    Dim FreeQty As String = .FormatDec(DRow.Item("freeqty"), 1)

                    ' The description is indented two spaces and cut to 23 characters by
                    ' ModuleSystem.Left. When DrugType is present it is rebuilt with the first two
                    ' DrugType characters in parentheses after the name.
                    Dim Desc As String = "  " & HisabSys.ModuleSystem.Left(DRow.Item("nm").ToString, 23)
                    Dim MFR As String

                    ' MFG is cut to four characters. The length test keeps Substring(0, 4) from
                    ' throwing on shorter values: "ABCDEF" prints as "ABCD", while "AB" prints
                    ' unchanged.
                    If Len(DRow.Item("MFG").ToString) > 4 Then
                        MFR = DRow.Item("MFG").ToString.Substring(0, 4)
                    Else
                        MFR = DRow.Item("MFG").ToString
                    End If

                    Dim Batch As String = HisabSys.ModuleSystem.Left(DRow.Item("mybatch").ToString.Trim, 12)

                    Dim ExpDate As String
                    ' A NULL expdt gives an empty ToString, so CDate runs only when a value is
                    ' present. The expiry prints as a two-digit month and year in MM/yy form.
                    If DRow.Item("expdt").ToString <> "" Then
                        ExpDate = CDate(DRow.Item("expdt")).ToString("MM/yy")
                    Else
                        ExpDate = ""
                    End If

                    Dim Hsn As String
                    ' HSN is tested after trimming and then cut to six characters.
                    If DRow.Item("HSN").ToString.Trim = "" Then
                        Hsn = ""
                    Else
                        Hsn = HisabSys.ModuleSystem.Left(DRow.Item("hsn").ToString.Trim, 6)
                    End If

                    Dim MRP As String = .FormatDec(DRow.Item("mrpall"), 2)
                    Dim Rate As String = .FormatDec(DRow.Item("billrate"), 2)


                    ' Dis% shows the sum of the absolute trade and item discount percentages to
                    ' one decimal place, so a trade value of 2 and an item value of −5 print as
                    ' 7.0.
                    Dim Dis As String = .FormatDec(Math.Abs(DRow.Item("tradediscpercent")) + Math.Abs(DRow.Item("idiscPercent")), 1)
                    Dim TaxRate As String = .FormatDec(DRow.Item("taxpercent"), 0)
                    Dim NetAmt As String = .FormatDec(DRow.Item("NetAmt"), 2)

                    Dim [Rem] As String = DRow.Item("remarks").ToString.Trim
                    Dim DrugKind As String = DRow.Item("DrugType").ToString.Trim
                    ' The remark and DrugType set fonts on DescHead and mrpHead before those cells
                    ' are added to tRows. A remark gives both an underlined font (8 pt and 9 pt),
                    ' and no remark gives the regular fonts. A DrugType then replaces the
                    ' description font with 8 pt bold.
                    If Len([Rem]) > 0 Then
                        DescHead.Font = New Font("Arial", 8, FontStyle.Underline)
                        mrpHead.Font = New Font("Arial", 9, FontStyle.Underline)
                    Else
                        DescHead.Font = New Font("Arial", 8, FontStyle.Regular)
                        mrpHead.Font = New Font("Arial", 9, FontStyle.Regular)
                    End If

                    If Len(DrugKind) > 0 Then
                        Desc = "  " & HisabSys.ModuleSystem.Left(DRow.Item("nm").ToString, 23) & "(" & HisabSys.ModuleSystem.Left(DRow.Item("DrugType").ToString, 2) & ")"
                        DescHead.Font = New Font("Arial", 8, FontStyle.Bold)
                    End If

                    Dim tRows As tDocuTbl = .GetNew
                    With tRows
                        .Cols.Add(QtyHead)
                        .Cols.Add(FreeHead)
                        .Cols.Add(DescHead)
                        .Cols.Add(MfrHead)
                        .Cols.Add(BatchHead)
                        .Cols.Add(ExpHead)
                        .Cols.Add(hsnHead)
                        .Cols.Add(mrpHead)
                        .Cols.Add(rateHead)
                        .Cols.Add(DiscHead)
                        .Cols.Add(TaxHead)
                        .Cols.Add(AmountHead)
                    End With
                    ' Underline on columns 2 and 7 is set explicitly to True or False on every
                    ' row, following whether the row has remarks. DecPlace is set only on the
                    ' quantity, HSN, discount and tax columns.
                    With tRows
                        .Cols(0).Text = Qty
                        .Cols(0).DecPlace = 1
                        .Cols(1).Text = FreeQty
                        .Cols(1).DecPlace = 1
                        If Len([Rem]) > 0 Then
                            .Cols(2).Underline = True
                        Else
                            .Cols(2).Underline = False
                        End If
                        .Cols(2).Text = Desc
                        .Cols(3).Text = MFR
                        .Cols(4).Text = Batch
                        .Cols(4).SkipAsNumber = True
                        .Cols(5).Text = ExpDate
                        .Cols(6).Text = Hsn
                        .Cols(6).DecPlace = 0
                        If Len([Rem]) > 0 Then
                            .Cols(7).Underline = True
                        Else
                            .Cols(7).Underline = False
                        End If
                        .Cols(7).Text = MRP
                        .Cols(8).Text = Rate
                        .Cols(9).Text = Dis
                        .Cols(9).DecPlace = 1
                        .Cols(10).Text = TaxRate
                        .Cols(10).DecPlace = 0
                        .Cols(11).Text = NetAmt
                    End With
                    .ToTable(tRows, 0)
                Next
                '==============


                '                                       TOTALS 
                Dim qtTitle As tDocuTbl = .GetNew
                ' QtSum and QtSumL are built from the same eight cells. Labels are set and QtSum
                ' goes to ToSummary, then the same cells get figures and QtSumL goes to ToSummary.
                ' Most texts given here are replaced before either call; for example, qtNettAmt
                ' first holds tTrd and is overwritten with tNtAmt. The widths 90 × 6 + 160 + 80
                ' total 780.
                Dim qtTaxblAmt As tDocuTbl = .GetNew
                Dim qtIGST As tDocuTbl = .GetNew
                Dim qtCGST As tDocuTbl = .GetNew
                Dim qtSGST As tDocuTbl = .GetNew
                Dim qtRemark As tDocuTbl = .GetNew
                Dim qtLabel As tDocuTbl = .GetNew
                Dim qtNettAmt As tDocuTbl = .GetNew

                With qtTitle
                    .Text = "Tot Items"
                    .Align = eHoriAlign.RIGHT
                    .Width = 90
                End With
                With qtTaxblAmt
                    .Text = "Taxable Amt"
                    .Align = eHoriAlign.RIGHT
                    .Width = 90
                End With
                With qtIGST
                    .Text = "Tot ED"
                    .Align = eHoriAlign.RIGHT
                    .Width = 90
                End With
                With qtCGST
                    .Text = "Tot Free"
                    .Align = eHoriAlign.RIGHT
                    .Width = 90
                End With
                With qtSGST
                    .Text = "Tot GST"
                    .Align = eHoriAlign.RIGHT
                    .Width = 90
                End With
                With qtRemark
                    .Text = ""
                    .Width = 90
                End With
                With qtLabel
                    .Text = "Gross Total"
                    .Align = eHoriAlign.RIGHT
                    .Width = 160
                End With
                With qtNettAmt
                    .Text = T.FormatDec(tTrd, 2)
                    .Font = BaseFont
                    .Color = Color.Black
                    .Align = eHoriAlign.RIGHT
                    .Width = 80
                End With

                Dim QtSum As tDocuTbl = .GetNew
                With QtSum
                    .Cols.Add(qtTitle)
                    .Cols.Add(qtTaxblAmt)
                    .Cols.Add(qtIGST)
                    .Cols.Add(qtCGST)
                    .Cols.Add(qtSGST)
                    .Cols.Add(qtRemark)
                    .Cols.Add(qtLabel)
                    .Cols.Add(qtNettAmt)
                End With
                With QtSum
                    ' The first totals line gets a top border on all eight cells to separate it
                    ' from the last item row; QtSumL sets eCellBorder.NONE on its eight positions.
                    .Cols(0).CellBorder = eCellBorder.Top
                    .Cols(1).CellBorder = eCellBorder.Top
                    .Cols(2).CellBorder = eCellBorder.Top
                    .Cols(3).CellBorder = eCellBorder.Top
                    .Cols(4).CellBorder = eCellBorder.Top
                    .Cols(5).CellBorder = eCellBorder.Top
                    .Cols(6).CellBorder = eCellBorder.Top
                    .Cols(7).CellBorder = eCellBorder.Top
                End With

                qtTitle.Text = .GetCasing("Tot Items", eStrngCase.PROPER)
                qtTaxblAmt.Text = .GetCasing("Taxable AMT", eStrngCase.PROPER)
                ' bIGState chooses the tax headings. False labels the third and fourth cells Tot
                ' CGST and Tot SGST; True labels the third Tot IGST and blanks the fourth.
                If bIGState = False Then
                    qtIGST.Text = "Tot CGST"
                    qtCGST.Text = "Tot SGST"

                Else
                    qtIGST.Text = "Tot IGST"
                    qtCGST.Text = ""

                End If
                qtSGST.Text = "Tot GST"
                qtLabel.Text = .GetCasing("Gross Total", eStrngCase.PROPER)
                qtNettAmt.Text = T.FormatDec(tNtAmt, 2)
                .ToSummary(QtSum)

                'Second Line

                Dim QtSumL As tDocuTbl = .GetNew
                With QtSumL
                    .Cols.Add(qtTitle)
                    .Cols.Add(qtTaxblAmt)
                    .Cols.Add(qtIGST)
                    .Cols.Add(qtCGST)
                    .Cols.Add(qtSGST)
                    .Cols.Add(qtRemark)
                    .Cols.Add(qtLabel)
                    .Cols.Add(qtNettAmt)
                End With
                With QtSumL
                    .Cols(0).CellBorder = eCellBorder.NONE
                    .Cols(1).CellBorder = eCellBorder.NONE
                    .Cols(2).CellBorder = eCellBorder.NONE
                    .Cols(3).CellBorder = eCellBorder.NONE
                    .Cols(4).CellBorder = eCellBorder.NONE
                    .Cols(5).CellBorder = eCellBorder.NONE
                    .Cols(6).CellBorder = eCellBorder.NONE
                    .Cols(7).CellBorder = eCellBorder.NONE
                End With
                ' The figures row holds Tot Items from the itemtran count, Taxable Amt from the
                ' master's dr_amt, and a tax split that follows the headings above. With tTax =
                ' 36.50, an in-state bill prints 18.25 under both CGST and SGST; an other-state
                ' bill prints 36.50 under IGST with the next cell blank. Tot GST shows 36.50
                ' either way, and the last two cells show the Add label with AddAmt.
                qtTitle.Text = T.FormatDec(tId, 0)
                qtTaxblAmt.Text = T.FormatDec(DrAmt, 2)
                If bIGState = False Then
                    qtIGST.Text = T.FormatDec(tTax / 2, 2)

                    qtCGST.Text = T.FormatDec(tTax / 2, 2)
                Else
                    qtIGST.Text = T.FormatDec(tTax, 2)

                    qtCGST.Text = ""
                End If
                qtSGST.Text = T.FormatDec(tTax, 2)
                qtLabel.Text = T.GetCasing(bAdd, eStrngCase.PROPER)
                qtNettAmt.Text = T.FormatDec(totVAT, 2)
                .ToSummary(QtSumL)


                Dim qtTitleAdd As tDocuTbl = .GetNew
                Dim qtTaxblAmtAdd As tDocuTbl = .GetNew
                Dim qtIGSTAdd As tDocuTbl = .GetNew
                Dim qtCGSTAdd As tDocuTbl = .GetNew
                Dim qtSGSTAdd As tDocuTbl = .GetNew
                Dim qtRemarkAdd As tDocuTbl = .GetNew
                ' The third totals line shows Tot Free with its value, Tot Discount with the
                ' absolute discount, a bold TCS label, and the Less label with LessAmt. Its widths
                ' 90 × 4 + 80 + 260 + 80 also total 780, so the TCS label starts at 360 and the
                ' Less label at 440.
                Dim qtLabelAdd As tDocuTbl = .GetNew

                With qtTitleAdd
                    .Text = "Tot Free" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 90
                End With
                With qtTaxblAmtAdd
                    .Text = .FormatDec(tFree, 2) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 90
                End With
                With qtIGSTAdd
                    .Text = "Tot Discount" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 90
                End With
                With qtCGSTAdd
                    .Text = .FormatDec(System.Math.Abs(totDisc), 2) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 90
                End With
                With qtSGSTAdd
                    .Text = "TCS" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 80 : qtSGSTAdd.Bold = True
                End With
                With qtRemarkAdd
                    .Text = .GetCasing(bLess, eStrngCase.PROPER) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 260
                End With
                With qtLabelAdd
                    .Text = .FormatDec(totLess, 2) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 80
                End With

                Dim QtSumAdd As tDocuTbl = .GetNew
                With QtSumAdd
                    .Cols.Add(qtTitleAdd)
                    .Cols.Add(qtTaxblAmtAdd)
                    .Cols.Add(qtIGSTAdd)
                    .Cols.Add(qtCGSTAdd)
                    .Cols.Add(qtSGSTAdd)
                    .Cols.Add(qtRemarkAdd)
                    .Cols.Add(qtLabelAdd)
                End With
                .ToSummary(QtSumAdd)

                'LINE 4

                Dim qtTitleAdj As tDocuTbl = .GetNew
                ' The fourth line's texts are replaced before ToSummary: the adjustment label with
                ' AdjAmt, the TCS amount in bold, and Round Off with RoundOffAmt. With widths 270
                ' + 90 = 360, the TCS amount starts at 360, directly under the TCS label, and
                ' Round Off starts at 440, under the Less label.
                Dim qtTaxblAmtAdj As tDocuTbl = .GetNew
                Dim qtIGSTAdj As tDocuTbl = .GetNew
                Dim qtCGSTAdj As tDocuTbl = .GetNew
                Dim qtSGSTAdj As tDocuTbl = .GetNew
                With qtTitleAdj
                    .Text = "Adjustment" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 270
                End With
                With qtTaxblAmtAdj
                    .Text = .FormatDec(System.Math.Abs(totDisc), 2) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 90
                End With
                With qtIGSTAdj
                    .Text = .FormatDec(TcsAmount, 2) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 80
                End With

                With qtCGSTAdj
                    .Text = .FormatDec(totLess, 2) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 260
                End With
                With qtSGSTAdj
                    .Text = .FormatDec(totLess, 2) : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.RIGHT : .Width = 80
                End With

                Dim QtSumAdj As tDocuTbl = .GetNew
                With QtSumAdj
                    .Cols.Add(qtTitleAdj)
                    .Cols.Add(qtTaxblAmtAdj)
                    .Cols.Add(qtIGSTAdj)
                    .Cols.Add(qtCGSTAdj)
                    .Cols.Add(qtSGSTAdj)
                End With
                qtTitleAdj.Text = .GetCasing(ADJ, eStrngCase.PROPER)
                qtTaxblAmtAdj.Text = .FormatDec(totAdj, 2)
                qtIGSTAdj.Text = .FormatDec(TcsAmount, 2)
                qtIGSTAdj.Bold = True

                qtCGSTAdj.Text = "Round Off"
                qtSGSTAdj.Text = .FormatDec(totRounded, 2)

                .ToSummary(QtSumAdj)
                '========== LINE 5 ==============================

                qtTitleAdd.Text = "" : qtTitleAdd.Width = 5
                qtTaxblAmtAdd.Text = "" : qtTaxblAmtAdd.Width = 5

                ' The last totals line reuses three cells of the third line after that line has
                ' already gone to ToSummary: qtIGSTAdd becomes a 600-wide remark cell, qtSGSTAdd
                ' the 100-wide NETT (Round) label and qtRemarkAdd the bold net amount.
                With qtIGSTAdd
                    .Text = "" : .Font = BaseFont : .Color = Color.Black : .Align = eHoriAlign.LEFT : .Width = 600
                End With
                Dim LedgerBal As Decimal

                ' With PrintBalanceOnBill on, NetBalance for the buyer's CrAccID is read from
                ' AccLedgerList, which needs a current BsMaster row. The remark cell then shows
                ' the remark alone when the balance is 0, the balance alone when the remark is
                ' empty, or the balance text, " :: " and the remark when both exist. With a zero
                ' balance and no remark it stays empty.
                If OOPTION1.PrintBalanceOnBill = True Then

                    LedgerBal = 0
                    LedgerBal = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)

                    If Not IsDBNull(LedgerBal) Then
                        If Not LedgerBal = 0 Then
                            LedgerBal = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                        Else
                            LedgerBal = 0
                        End If

                    End If


                    If LedgerBal = 0 And Len(rMrk) > 0 Then
                        qtIGSTAdd.Text = rMrk
                    ElseIf Len(rMrk) = 0 And LedgerBal <> 0 Then
                        qtIGSTAdd.Text = "Last ledger Balance is " & .FormatDec(LedgerBal, 2).ToString
                    ElseIf LedgerBal <> 0 And Len(rMrk) > 0 Then
                        qtIGSTAdd.Text = "Last ledger Balance is " & .FormatDec(LedgerBal, 2).ToString & " :: " & rMrk
                    End If
                Else
                    ' With the option off, the cell shows only the journal remark, or nothing when
                    ' there is none.
                    If Len(rMrk) > 0 Then
                        qtIGSTAdd.Text = rMrk
                    Else
                        qtIGSTAdd.Text = ""
                    End If


                End If

                qtSGSTAdd.Width = 100
                qtSGSTAdd.Text = "NETT (Round)"
                ' The NETT (Round) figure is GrossAmt from the transaction row as read, not a sum
                ' computed in this method.
                qtRemarkAdd.Text = .FormatDec(totNettAmount, 2)
                qtRemarkAdd.Bold = True
                Dim QtSumPft As tDocuTbl = .GetNew
                With QtSumPft
                    .Cols.Add(qtIGSTAdd)
                    .Cols.Add(qtSGSTAdd)
                    .Cols.Add(qtRemarkAdd)
                End With
                .ToSummary(QtSumPft)

                '======================================================

                'Amount in words

                Dim Total1 As tDocuTbl = .GetNew
                Dim Total2 As tDocuTbl = .GetNew
                Dim Total3 As tDocuTbl = .GetNew

                With Total1
                    ' The amount in words spells the same totNettAmount that the NETT (Round) cell
                    ' prints. The words and E. & O. E. cells are 445 and 65 wide, and the
                    ' signature cell is given no width.
                    .Text = .NumSpell(Val(totNettAmount))
                    .Font = BaseFont
                    .Color = Color.Black
                    .Align = eHoriAlign.LEFT
                    .Width = 445
                End With

                With Total2
                    .Text = "E. & O. E."
                    .Font = BaseFont
                    .Color = Color.Black
                    .Align = eHoriAlign.LEFT
                    .Width = 65
                End With

                With Total3
                    .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.RIGHT
                End With

                Dim TotSum As tDocuTbl = .GetNew
                With TotSum
                    .Cols.Add(Total1)
                    .Cols.Add(Total2)
                    .Cols.Add(Total3)
                End With
                .ToSummary(TotSum)

                Dim FooterText As tDocuTbl = .GetNew
                With FooterText

                    Dim CompID As Integer = 0
                    ' The footer depends on three lookups: create_user and createTime from the
                    ' journal row for journalID, then user_name for that user ID from usr on the
                    ' master/login connection. c1 decides whether "Bill Prepared by" appears.
                    CompID = oSQL.Run.GetValue("Select create_user From journal where hID = " & journalID.ToString, eConnString.BussinessOrData)
                    Dim crTime As Date = Now
                    crTime = oSQL.Run.GetValue("Select createTime From journal where hID = " & journalID.ToString, eConnString.BussinessOrData)

                    Dim c1 As String = ""
                    c1 = oSQL.Run.GetValue("Select user_name From usr where user_id = " & CompID.ToString, eConnString.MasterOrLogin)

                    ' A non-empty billRemarks takes precedence over everything else. Otherwise a
                    ' last payment above zero prints its amount with RsSymbol, its date as
                    ' dd-MM-yyyy and its remarks. Failing both, the preparer is shown with the
                    ' creation time. Each branch drops the preparer part when c1 is null or empty,
                    ' which leaves only the fixed tag in the final case.
                    If Len(OOPTION1.billRemarks) > 0 Then
                        If String.IsNullOrEmpty(c1) Then
                            .Text = "[Powered by Hisab] ::  " & OOPTION1.billRemarks
                        Else
                            .Text = "[Powered by Hisab] :: Bill Prepared by : " & c1.ToString.Trim & " ::  " & OOPTION1.billRemarks
                        End If
                    Else
                        If nLastBal > 0 Then
                            If String.IsNullOrEmpty(c1) Then
                                .Text = "[Powered by Hisab] :: Last payment received " & .RsSymbol.ToString & " " & nLastBal.ToString & "  Date : " & dLastBal.ToString("dd-MM-yyyy") & " " & sRemLastBal
                            Else
                                .Text = "[Powered by Hisab] :: Bill Prepared by : " & c1.ToString.Trim & ":: Last payment received " & .RsSymbol.ToString & " " & nLastBal.ToString & "  Date : " & dLastBal.ToString("dd-MM-yyyy") & " " & sRemLastBal
                            End If
                        Else
                            If String.IsNullOrEmpty(c1) Then
                                .Text = "[Powered by Hisab]"
                            Else
                                .Text = "[Powered by Hisab] :: Bill Prepared by : " & c1.ToString.Trim & " :: " & crTime.ToShortTimeString.ToString
                            End If
                        End If
                    End If

                    .Font = BaseFont
                    .Color = Color.Black
                    .Align = eHoriAlign.LEFT
                    .Width = 700
                End With

                Dim TotSum1 As tDocuTbl = .GetNew
                With TotSum1
                    .Cols.Add(FooterText)
                End With
                .ToSummary(TotSum1)

                ' TableStop is the last call on T, made after every ToTable, ToRepeat and
                ' ToSummary call above.
                .TableStop()
            End With


            Return mStatus
        End Function


    End Class

End Namespace
