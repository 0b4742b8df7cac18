' Lays out and prints a GST tax invoice for one sale journal as a page table built with WinTable.
' Values come from three places: the current rows of the master, transaction and item-ledger
' binding sources; aggregate SQL over the journal's itemtran rows; and lookups of the party's last
' receipt, ledger balance and the user who created the bill. The title, company and party rows and
' the bold column header are placed once with ToTable and then handed to ToRepeat. Next comes one
' ToTable row per item. Several summary rows are then built by reusing the same cell objects:
' their texts are rewritten between successive ToSummary calls, so the order of assignments and
' calls decides what each row shows.
Imports HisabGST.ModuleMain1
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.BusinessData.BalanceCalc
Imports HisabSys.DataMaster
Imports HisabSys.ModuleSystem
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.DataMaster.LedgerListStaticMaster
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base
Imports HisabSAP.Ledger
Imports HisabSys.Reports
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports HisabSys.Tools
Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' Builds the whole invoice in one pass and returns eRepoStatus.NA once TableStop has run. The
    ''' journalID is inserted into the itemtran and journal queries as text. BsItemLedger must have
    ''' a current row and expose a DataSource with a Rows collection, because its fields are read
    ''' without a null check.
    ''' </summary>
    Public Function SaleBillPdf1(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource, Optional ByVal exportType As eExport = eExport.None) As eRepoStatus

        ' Page settings are fixed here: bill paper, fixed margins, automatic page numbering
        ' switched off, and the preview closed after printing.
        Dim pgSet As New tPgSettings
        Dim rm As WinTable
        With pgSet
            .SetPaper(.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            .AutoPgNo.SwithOn = False
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With
        ' Every cell, row and summary below is created through this one WinTable instance, so it
        ' has to exist before any tDocuTbl is requested.
        rm = New WinTable(pgSet, 0, WinTable.eWaitWindType.WaitWind)

        'Premises & Initialization
        Dim DrAmt As Decimal = 0 : Dim billNo As String = "" : Dim billDt As String = "" : Dim remark As String = ""
        ' With no master source, or an empty one, the bill number, date and remark stay empty and
        ' DrAmt stays 0. The header then prints "Memo No." with nothing after it, and the taxable
        ' amount shows 0.
        If BsMaster IsNot Nothing Then
            If BsMaster.Count > 0 Then
                DrAmt = BsMaster.Current("dr_amt")
                billNo = BsMaster.Current("voucher_id")
                ' The journal date is passed through the WinTable's Tools.DateAny before it goes
                ' into the memo header text.
                billDt = rm.Tools.DateAny(BsMaster.Current("journal_dt"))
                remark = BsMaster.Current("journal_remarks")
            End If
        End If

        ' Chooses between the IGST layout and the CGST/SGST split in both summary rows below. It
        ' starts as False and is overwritten from the item ledger's OtherState field.
        Dim IsInterState As Boolean = False 'NOT IS INTERSTATE
        Dim grossAmt As Decimal = 0 : Dim addAmt As Decimal = 0 : Dim lessAmt As Decimal = 0
        Dim tcsAmt As Decimal = 0 : Dim roundoffAmt As Decimal = 0 : Dim nettAmt As Decimal = 0
        Dim aC_Add As String = "" : Dim aC_Less As String = "" : Dim licNo As String = ""
        Dim add As String = "Add" : Dim less As String = "Less" : Dim route As String = ""
        Dim adj As String = "Adjustment" : Dim GSTN As String = ""
        Dim l_adj As Decimal = 0 : Dim l_discTot As Decimal = 0
        Dim ItemCount As Integer = 0 : Dim totMRP As Decimal = 0 : Dim totED As Decimal = 0
        Dim totFree As Decimal = 0 : Dim totAmount As Decimal = 0 : Dim totTax As Decimal = 0
        Dim l_DiscPerItem As Decimal = 0 : Dim l_DiscPerTrade As Decimal = 0 : Dim totTrade As Decimal = 0
        Dim dtpayment As Date = Now : Dim amtpaid As Decimal = 0 : Dim lastRemark As String = ""

        ' The party's GST field is stored as text here. Its trimmed length decides later whether
        ' it prints as a GSTN, as a PAN, or as N/A.
        GSTN = BsItemLedger.Current("CrAcGSTN").ToString
        IsInterState = BsItemLedger.Current("OtherState")
        licNo = BsItemLedger.Current("RegNo").ToString

        ' When BsTran is missing or empty, every amount and total stays 0, the route stays empty,
        ' and the last-payment values keep their defaults: today's date, 0 paid and no remark.
        If BsTran IsNot Nothing Then
            If BsTran.Count > 0 Then
                grossAmt = BsTran.Current("GrossAmt")
                addAmt = BsTran.Current("AddAmt")
                lessAmt = BsTran.Current("LessAmt")
                l_adj = BsTran.Current("AdjAmt")
                roundoffAmt = BsTran.Current("RoundOffAmt")
                aC_Add = BsTran.Current("T1")
                aC_Less = BsTran.Current("T11")
                ' nettAmt is set equal to the gross amount. The "NETT (Round)" line further down
                ' prints grossAmt directly.
                nettAmt = grossAmt
                ' A NULL TCS amount is treated as 0, so the TCS cell in the fourth summary row
                ' prints zero instead of failing to convert.
                If IsDBNull(BsTran.Current("TCSamount")) = True Then
                    tcsAmt = 0
                Else : tcsAmt = BsTran.Current("TCSamount")
                End If

                ' A single aggregate row for the journal. It gives the item count, MRP on total
                ' quantity, net amount, trade value (billRate × qty), excise (EDamt × qty), MRP
                ' value of free quantity, and tax. The While loop therefore assigns at most once.
                Dim sql As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                Using read As SqlDataReader = DataMaster.oSQL.Run.Reader(sql, eConnString.BussinessOrData)
                    If read.HasRows Then
                        While read.Read
                            ItemCount = read("totCount")
                            totMRP = read("totMRP")
                            totAmount = read("totAmount")
                            totTrade = read("totTrade")
                            totED = read("totED")
                            totFree = read("totFree")
                            totTax = read("totTax")
                        End While
                    End If
                End Using
                ' Item discount value is the percent of the rate net of excise, per unit, times
                ' qty. Example: idiscPercent 5, billRate 100, EDamt 0, qty 10 gives 5 × 100 × 10 ×
                ' 0.01 = 50.
                l_DiscPerItem = CDec(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                ' Trade discount uses the same base (billRate − EDamt) × qty. The two sums are
                ' added into l_discTot, and the Tot Discount cell prints the absolute value of
                ' that total.
                l_DiscPerTrade = CDec(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                l_discTot = l_DiscPerItem + l_DiscPerTrade
                ' Captions for the add and less lines carry the transaction's own descriptions,
                ' for example "Add Freight", and are later passed through GetCasing with
                ' ProperWords.
                add = "Add " & BsTran.Current("AddDescription").ToString.Trim
                less = "Less " & BsTran.Current("LessDescription").ToString.Trim
                adj = BsTran.Current("AdjDescription").ToString.Trim
                add = IIf(add.Length > 0, add, "Add")
                less = IIf(less.Length > 0, less, "Less")
                ' When AdjDescription is blank after trimming, the adjustment caption falls back
                ' to the word "Adjustment".
                adj = IIf(adj.Length > 0, adj, "Adjustment")

                ' The route name is shown in brackets after the less-account text in the third
                ' header row.
                route = BsItemLedger.Current("RouteName")

                If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                ' Fetches the latest journal row of type Receive or Journal for the same credit
                ' account, newest journal_dt first and only the top row. It feeds the "Last
                ' payment received" footer text.
                Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                    If dt.Rows.Count > 0 Then
                        ' The date is assigned through its string form, so it relies on the string
                        ' converting back to a Date under the current culture.
                        dtpayment = dt.Rows(0).Item("journal_dt").ToString
                        ' Val reads the amount from its string form, so a NULL dr_amt becomes an
                        ' empty string and then 0. With 0 paid, the footer skips the last-payment
                        ' text.
                        amtpaid = Val(dt.Rows(0).Item("dr_amt").ToString)
                        lastRemark = dt.Rows(0).Item("journal_remarks").ToString
                    End If
                End Using
                End If
            End If
        End If

        ' The 9-point Arial regular font is the base used by most cells. The title font and the
        ' bold header font are derived from it through Font2Font.
        Dim sansSerifF8R As New Font("Arial", 9, FontStyle.Regular)
        Dim sansSerifF1R As Font = rm.Font2Font(sansSerifF8R, 11)

        ' Single-cell title row, 80 wide and centered, in the larger font.
        Dim tbl1 As tDocuTbl = rm.GetNew

        With tbl1
            .Text = "TAX INVOICE"
            .Font = sansSerifF1R
            .Color = Color.Black
            .Width = 80
            .Align = eHoriAlign.Center
        End With


        'Columns starts here
        Dim t10 As tDocuTbl = rm.GetNew
        Dim t12 As tDocuTbl = rm.GetNew
        Dim t2 As tDocuTbl = rm.GetNew
        Dim t4 As tDocuTbl = rm.GetNew
        Dim t4b As tDocuTbl = rm.GetNew
        Dim t5 As tDocuTbl = rm.GetNew
        Dim t6 As tDocuTbl = rm.GetNew
        Dim t6b As tDocuTbl = rm.GetNew
        Dim t7 As tDocuTbl = rm.GetNew
        Dim t8 As tDocuTbl = rm.GetNew
        Dim t8b As tDocuTbl = rm.GetNew
        Dim t9 As tDocuTbl = rm.GetNew
        Dim tRem As tDocuTbl = rm.GetNew
        Dim tHid As tDocuTbl = rm.GetNew
        'Columns completed here

        With t10
            .Text = "Qty."
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 45
        End With

        With t12
            .Text = "Fr."
            .Font = sansSerifF8R
            .Align = eHoriAlign.Right
            .Color = Color.Black
            .Width = 40
        End With

        With t2
            .Text = "  Description"
            .Font = New Font("Arial", 8, FontStyle.Regular)
            .Color = Color.Black
            .Width = 210
        End With

        With t4
            .Text = "MFG"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Width = 50
        End With

        With t4b
            .Text = "Batch"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Width = 100
        End With

        ' The Exp column sets no Color or Align, unlike its neighbours.
        With t5
            .Text = "Exp"
            .Font = sansSerifF8R
            .Width = 39
        End With

        With t6
            .Text = "HSN"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 50
        End With

        With t6b
            .Text = "MRP"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With t7
            .Text = "Rate"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With t8
            .Text = "Dis%"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 40
        End With

        With t8b
            .Text = "GST"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 35
        End With

        With t9
            .Text = "Amount"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        ' This cell and the next are configured, but neither is added to the header or to any item
        ' row.
        With tRem
            .Text = "Rem"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 5
        End With

        With tHid
            .Text = "H1"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 1
        End With

        ' Column order here fixes the indexes used by every later Cols(n) call: 0 Qty, 1 Fr., 2
        ' Description, 3 MFG, 4 Batch, 5 Exp, 6 HSN, 7 MRP, 8 Rate, 9 Dis%, 10 GST, 11 Amount.
        ' Adding or moving a column shifts all of them.
        Dim tHD As tDocuTbl = rm.GetNew
        With tHD
            .Cols.Add(t10)
            .Cols.Add(t12)
            .Cols.Add(t2)
            .Cols.Add(t4)
            .Cols.Add(t4b)
            .Cols.Add(t5)
            .Cols.Add(t6)
            .Cols.Add(t6b)
            .Cols.Add(t7)
            .Cols.Add(t8)
            .Cols.Add(t8b)
            .Cols.Add(t9)
        End With

        Dim tM1 As tDocuTbl = rm.GetNew
        Dim tM2 As tDocuTbl = rm.GetNew
        Dim tM3 As tDocuTbl = rm.GetNew
        Dim tM4 As tDocuTbl = rm.GetNew
        Dim tH1 As tDocuTbl = rm.GetNew
        Dim tH11 As tDocuTbl = rm.GetNew
        Dim tH2 As tDocuTbl = rm.GetNew
        Dim tH22 As tDocuTbl = rm.GetNew
        Dim tH3 As tDocuTbl = rm.GetNew
        Dim tH33 As tDocuTbl = rm.GetNew
        Dim tH4 As tDocuTbl = rm.GetNew
        Dim tH44 As tDocuTbl = rm.GetNew

        ' Each of the four header rows pairs a 400-wide company cell on the left with a 100-wide
        ' party or memo cell on the right.
        With tH1
            .Text = BusinessData.Options.Company.Name
            .Font = New Font("Arial", 12, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With tH11
            .Text = "Memo No. " & billNo & "  Memo Date : " & billDt
            .Font = New Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With tM1
            .Cols.Add(tH1)
            .Cols.Add(tH11)
        End With

        With tH2
            .Text = BusinessData.Options.Company.Address1
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With tH22
            ' The second header row shows the T1 text from the transaction row next to the
            ' company's first address line.
            .Text = aC_Add
            .Font = New Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With tM2
            .Cols.Add(tH2)
            .Cols.Add(tH22)
        End With

        With tH3
            .Text = BusinessData.Options.Company.Address2
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With tH33
            ' The T11 text is combined with the route, for example "…  [Route : North]", and
            ' placed next to the company's second address line.
            .Text = aC_Less & " [Route : " & route & "]"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With tM3
            .Cols.Add(tH3)
            .Cols.Add(tH33)
        End With

        With tH4
            .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With tH44
            ' A trimmed 15-character value is labelled GSTN and a 10-character value is labelled
            ' PAN. Any other length, including an empty one, prints "GSTN : N/A". The licence
            ' number is appended in all three cases.
            If Len(GSTN.ToString.Trim) = 15 Then
                .Text = "GSTN : " & GSTN & " ::  DL : " & licNo
            ElseIf Len(GSTN.ToString.Trim) = 10 Then
                .Text = "PAN : " & GSTN & " ::  DL : " & licNo
            Else : .Text = "GSTN : N/A" & " ::  DL : " & licNo
            End If

            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With
        With tM4
            .Cols.Add(tH4)
            .Cols.Add(tH44)
        End With

        ' The title and the four company/party rows are placed before the column header, so they
        ' appear above it in this order.
        rm.ToTable(tbl1, 0)
        rm.ToTable(tM1, 0)
        rm.ToTable(tM2, 0)
        rm.ToTable(tM3, 0)
        rm.ToTable(tM4, 0)

        ' The column header is cloned before it is made bold and bordered, so the caption styling
        ' is applied to the copy that gets printed.
        Dim tHD1 As tDocuTbl = rm.GetClone(tHD)
        'SetBold Caption
        Dim tDBold As Font
        tDBold = rm.Font2Font(sansSerifF8R, FontStyle.Bold)
        With tHD1
            .Cols(0).Font = tDBold
            .Cols(1).Font = tDBold
            .Cols(2).Font = tDBold
            .Cols(3).Font = tDBold
            .Cols(4).Font = tDBold
            .Cols(5).Font = tDBold
            .Cols(6).Font = tDBold
            .Cols(7).Font = tDBold
            .Cols(8).Font = tDBold
            .Cols(9).Font = tDBold
            .Cols(10).Font = tDBold
            .Cols(11).Font = tDBold
        End With

        'Give border to column captions
        With tHD1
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

        ' The header goes into the table once and is then passed to ToRepeat together with the
        ' title and the four header rows, in the same order as before.
        rm.ToTable(tHD1, 0)
        rm.ToRepeat(tbl1)
        rm.ToRepeat(tM1)
        rm.ToRepeat(tM2)
        rm.ToRepeat(tM3)
        rm.ToRepeat(tM4)
        rm.ToRepeat(tHD1)

        ' mfg and remarkStr are declared outside the loop and reassigned for every item row.
        Dim nett As Integer = 0 : Dim mfg As String : Dim remarkStr As String


        'Bind Items
        For Each rw As DataRow In BsItemLedger.DataSource.Rows
            ' Quantity and free quantity are formatted with one decimal place. The matching
            ' DecPlace settings further down also use 1.
            Dim qty As String = rm.FormatDec(rw("qty"), 1) : Dim free As String = rm.FormatDec(rw("freeqty"), 1)
            ' The item name is indented by two spaces and shortened with ModuleSystem.Left to 23
            ' characters so it fits the 210-wide Description column.
            Dim itemNm As String = "  " & ModuleSystem.Left(rw("nm").ToString, 23)
            ' Only the first four characters of the manufacturer field are kept. For example,
            ' "ABCDEF" prints as "ABCD", while "AB" prints unchanged.
            If Len(rw("MFG").ToString) > 4 Then mfg = rw("MFG").ToString.Substring(0, 4) Else mfg = rw("MFG").ToString
            Dim bt As String = ModuleSystem.Left(rw("mybatch").ToString.Trim, 12)
            Dim exp As String
            ' An empty expiry prints blank. Otherwise the value is converted with CDate and shown
            ' as month/two-digit year.
            If rw("expdt").ToString <> "" Then exp = CDate(rw("expdt")).ToString("MM/yy") Else exp = ""
            Dim hsn As String : If rw("HSN").ToString.Trim = "" Then hsn = "" Else hsn = ModuleSystem.Left(rw("hsn").ToString.Trim, 6)
            Dim mrp As String = rm.FormatDec(rw("mrpall"), 2)
            Dim rate As String = rm.FormatDec(rw("billrate"), 2)
            ' Dis% is the sum of the absolute trade and item discount percents. For example, trade
            ' −2 and item 3 print as 5.0, so a negative percent still adds to the figure.
            Dim disc As String = rm.FormatDec(Math.Abs(rw.Item("tradediscpercent")) + Math.Abs(rw.Item("idiscPercent")), 1)
            Dim gst As String = rm.FormatDec(rw("taxpercent"), 0)
            Dim netAmtTxt As String = rm.FormatDec(rw("NetAmt"), 2)
            remarkStr = rw("remarks").ToString.Trim
            Dim druType As String = rw("DrugType").ToString.Trim
            ' A row with a remark gets underlined Description and MRP fonts. A row without one
            ' resets them to regular, so a setting from the previous item does not carry over.
            If Len(remarkStr) > 0 Then
                t2.Font = New Font("Arial", 8, FontStyle.Underline)
                t6b.Font = New Font("Arial", 9, FontStyle.Underline)
            Else
                t2.Font = New Font("Arial", 8, FontStyle.Regular)
                t6b.Font = New Font("Arial", 9, FontStyle.Regular)
            End If
            ' When a drug type is present, its first two characters are appended in parentheses,
            ' as in "  NAME(AB)". The Description font is forced to bold, which replaces the
            ' underline chosen just above.
            If Len(druType) > 0 Then
                itemNm = "  " & ModuleSystem.Left(rw("nm").ToString, 23) & "(" & ModuleSystem.Left(rw("DrugType").ToString, 2) & ")"
                t2.Font = New Font("Arial", 8, FontStyle.Bold)
            End If

            ' A fresh row table is built for every item from the same twelve cell templates, in
            ' the same order as the header, so the Cols indexes match the header's.
            Dim h As tDocuTbl = rm.GetNew
            With h
                .Cols.Add(t10)
                .Cols.Add(t12)
                .Cols.Add(t2)
                .Cols.Add(t4)
                .Cols.Add(t4b)
                .Cols.Add(t5)
                .Cols.Add(t6)
                .Cols.Add(t6b)
                .Cols.Add(t7)
                .Cols.Add(t8)
                .Cols.Add(t8b)
                .Cols.Add(t9)
            End With

            With h
                .Cols(0).Text = qty
                .Cols(0).DecPlace = 1
                .Cols(1).Text = free
                .Cols(1).DecPlace = 1
                ' The underline flag on Description and MRP follows the remark test again,
                ' alongside the font choice made above.
                If Len(remarkStr) > 0 Then .Cols(2).Underline = True Else .Cols(2).Underline = False
                .Cols(2).Text = itemNm
                .Cols(3).Text = mfg
                .Cols(4).Text = bt
                ' The batch cell is marked so that a batch made only of digits is not handled as a
                ' number.
                .Cols(4).SkipAsNumber = True
                .Cols(5).Text = exp
                .Cols(6).Text = hsn
                .Cols(6).DecPlace = 0
                If Len(remarkStr) > 0 Then .Cols(7).Underline = True Else .Cols(7).Underline = False
                .Cols(7).Text = mrp
                .Cols(8).Text = rate
                .Cols(9).Text = disc
                .Cols(9).DecPlace = 1
                .Cols(10).Text = gst
                .Cols(10).DecPlace = 0
                .Cols(11).Text = netAmtTxt
            End With

            ' Each item row is added to the table as soon as it has been filled.
            rm.ToTable(h, 0)

        Next


        ' These eight cells are shared by the first two summary rows. The caption row t2C is built
        ' and passed to ToSummary, and then the same cells get value texts for t2CData.
        Dim t20 As tDocuTbl = rm.GetNew
        Dim t21 As tDocuTbl = rm.GetNew
        Dim t22 As tDocuTbl = rm.GetNew
        Dim t23 As tDocuTbl = rm.GetNew
        Dim t24 As tDocuTbl = rm.GetNew
        Dim t25 As tDocuTbl = rm.GetNew
        Dim t26 As tDocuTbl = rm.GetNew
        Dim t27 As tDocuTbl = rm.GetNew
        With t20
            .Text = "Tot Items"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With t21
            .Text = "Taxable Amt"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With t22
            .Text = "Tot ED"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With t23
            .Text = "Tot Free"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With t24
            .Text = "Tot GST"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With t25
            .Text = ""
            .Width = 90
        End With

        With t26
            .Text = "Gross Total"
            .Align = eHoriAlign.Right
            .Width = 160
        End With

        ' The cell starts with the trade total, and its text is replaced by totAmount before the
        ' caption row is passed to ToSummary.
        With t27
            .Text = rm.FormatDec(totTrade, 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        Dim t2C As tDocuTbl = rm.GetNew
        With t2C
            .Cols.Add(t20)
            .Cols.Add(t21)
            .Cols.Add(t22)
            .Cols.Add(t23)
            .Cols.Add(t24)
            .Cols.Add(t25)
            .Cols.Add(t26)
            .Cols.Add(t27)
        End With

        ' Only the caption row gets a top border. The value row built after it sets every border
        ' to None.
        With t2C
            .Cols(0).CellBorder = eCellBorder.Top
            .Cols(1).CellBorder = eCellBorder.Top
            .Cols(2).CellBorder = eCellBorder.Top
            .Cols(3).CellBorder = eCellBorder.Top
            .Cols(4).CellBorder = eCellBorder.Top
            .Cols(5).CellBorder = eCellBorder.Top
            .Cols(6).CellBorder = eCellBorder.Top
            .Cols(7).CellBorder = eCellBorder.Top
        End With
        t20.Text = rm.GetCasing("Tot Items", eStrngCase.ProperWords)
        t21.Text = rm.GetCasing("Taxable AMT", eStrngCase.ProperWords)

        ' An intra-state bill captions the tax as CGST and SGST. An inter-state bill shows a
        ' single IGST caption and leaves the fourth cell blank.
        If IsInterState = False Then
            t22.Text = "Tot CGST"
            t23.Text = "Tot SGST"
        Else
            t22.Text = "Tot IGST"
            t23.Text = ""
        End If

        t24.Text = "Tot GST"
        t26.Text = rm.GetCasing("Gross Total", eStrngCase.ProperWords)
        ' The Gross Total caption row carries the summed item net amount in its last cell.
        t27.Text = rm.FormatDec(totAmount, 2)
        ' The caption texts must be final before this call, because the lines that follow
        ' overwrite the same cells with values.
        rm.ToSummary(t2C)

        Dim t2CData As tDocuTbl = rm.GetNew
        With t2CData
            .Cols.Add(t20)
            .Cols.Add(t21)
            .Cols.Add(t22)
            .Cols.Add(t23)
            .Cols.Add(t24)
            .Cols.Add(t25)
            .Cols.Add(t26)
            .Cols.Add(t27)
        End With

        With t2CData
            .Cols(0).CellBorder = eCellBorder.None
            .Cols(1).CellBorder = eCellBorder.None
            .Cols(2).CellBorder = eCellBorder.None
            .Cols(3).CellBorder = eCellBorder.None
            .Cols(4).CellBorder = eCellBorder.None
            .Cols(5).CellBorder = eCellBorder.None
            .Cols(6).CellBorder = eCellBorder.None
            .Cols(7).CellBorder = eCellBorder.None
        End With
        ' Taxable amount is the master's dr_amt, not a sum over the item rows.
        t20.Text = rm.FormatDec(ItemCount, 0)
        t21.Text = rm.FormatDec(DrAmt, 2)
        If IsInterState = False Then
            ' Intra-state tax is split evenly. For example, totTax 180.50 prints as 90.25 CGST and
            ' 90.25 SGST, and the Tot GST cell still shows 180.50.
            t22.Text = rm.FormatDec(totTax / 2, 2)
            t23.Text = rm.FormatDec(totTax / 2, 2)
        Else
            t22.Text = rm.FormatDec(totTax, 2)
            t23.Text = ""
        End If

        t24.Text = rm.FormatDec(totTax, 2)
        ' The second row ends with the add description and the add amount from the transaction
        ' row.
        t26.Text = rm.GetCasing(add, eStrngCase.ProperWords)
        t27.Text = rm.FormatDec(addAmt, 2)
        rm.ToSummary(t2CData)

        Dim t31 As tDocuTbl = rm.GetNew
        Dim t32 As tDocuTbl = rm.GetNew
        Dim t33 As tDocuTbl = rm.GetNew
        Dim t34 As tDocuTbl = rm.GetNew
        Dim t34b As tDocuTbl = rm.GetNew
        Dim t34c As tDocuTbl = rm.GetNew
        Dim t34d As tDocuTbl = rm.GetNew

        With t31
            .Text = "Tot Free"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With t32
            ' FormatDec is called on the cell object itself here, not on the WinTable.
            .Text = .FormatDec(totFree, 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With

        With t33
            .Text = "Tot Discount"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With t34
            ' The discount is printed as an absolute value, so negative discount sums from the
            ' queries above show without a sign.
            .Text = .FormatDec(Math.Abs(l_discTot), 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With

        With t34b
            .Text = "TCS"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
            t34b.Bold = True
        End With

        With t34c
            ' The less description, cased with ProperWords, fills a 260-wide cell before the less
            ' amount.
            .Text = .GetCasing(less, eStrngCase.ProperWords)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 260
        End With

        With t34d
            .Text = .FormatDec(lessAmt, 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        Dim t3e As tDocuTbl = rm.GetNew
        With t3e
            .Cols.Add(t31)
            .Cols.Add(t32)
            .Cols.Add(t33)
            .Cols.Add(t34)
            .Cols.Add(t34b)
            .Cols.Add(t34c)
            .Cols.Add(t34d)
        End With
        ' The third summary row shows free value, total discount, a bold TCS caption, the less
        ' description and the less amount.
        rm.ToSummary(t3e)

        Dim t4a As tDocuTbl = rm.GetNew
        Dim t4b2 As tDocuTbl = rm.GetNew
        Dim t4c As tDocuTbl = rm.GetNew
        Dim t4d As tDocuTbl = rm.GetNew
        Dim t4e As tDocuTbl = rm.GetNew

        With t4a
            .Text = "Adjustment"
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 270
        End With

        ' Starts with the discount total, and its text is replaced by the adjustment amount before
        ' this row is summarised.
        With t4b2
            .Text = .FormatDec(Math.Abs(l_discTot), 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With

        With t4c
            .Text = .FormatDec(tcsAmt, 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        With t4d
            .Text = .FormatDec(lessAmt, 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 260
        End With

        With t4e
            .Text = .FormatDec(lessAmt, 2)
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        ' The fourth row's texts are replaced just below, so it prints the adjustment caption and
        ' amount, the bold TCS amount, "Round Off" and the round-off amount.
        Dim t4f As tDocuTbl = rm.GetNew
        With t4f
            .Cols.Add(t4a)
            .Cols.Add(t4b2)
            .Cols.Add(t4c)
            .Cols.Add(t4d)
            .Cols.Add(t4e)
        End With

        t4a.Text = rm.GetCasing(adj, eStrngCase.ProperWords)
        t4b2.Text = rm.FormatDec(l_adj, 2)
        t4c.Text = rm.FormatDec(tcsAmt, 2)
        t4c.Bold = True
        t4d.Text = "Round Off"
        t4e.Text = rm.FormatDec(roundoffAmt, 2)

        rm.ToSummary(t4f)

        ' The free-value and discount cells are emptied and narrowed to 5. The Tot Discount cell
        ' is then reused as a wide 600-unit remark cell for the closing summary row.
        t31.Text = ""
        t31.Width = 5
        t32.Text = ""
        t32.Width = 5

        With t33
            .Text = ""
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 600
        End With

        ' When the option is on, the party's NetBalance is read from AccLedgerList using the
        ' master's CrAccID, so the master source needs a current row in this case.
        If oOPTION1.PrintBalanceOnBill = True Then
            Dim balAmount As Decimal = 0
            balAmount = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
            If IsDBNull(balAmount) Then
            ElseIf balAmount <> 0 Then
                balAmount = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
            Else : balAmount = 0
            End If

            ' With zero balance only the remark prints, and with no remark only the balance
            ' prints; otherwise both print, joined by "::". With zero balance and no remark, the
            ' cell keeps the empty text set just above.
            If balAmount = 0 And Len(remark) > 0 Then
                t33.Text = remark
            ElseIf Len(remark) = 0 And balAmount <> 0 Then
                t33.Text = "Last ledger Balance is " & rm.FormatDec(balAmount, 2).ToString
            ElseIf balAmount <> 0 And Len(remark) > 0 Then
                t33.Text = "Last ledger Balance is " & rm.FormatDec(balAmount, 2).ToString & " :: " & remark
            End If
        Else
            If Len(remark) > 0 Then t33.Text = remark Else t33.Text = ""
        End If

        ' The TCS caption cell is reused as the "NETT (Round)" label, and the less-description
        ' cell is reused to hold the bold gross amount.
        t34b.Width = 100
        t34b.Text = "NETT (Round)"
        t34c.Text = rm.FormatDec(grossAmt, 2)
        t34c.Bold = True

        Dim t1aB As tDocuTbl = rm.GetNew
        With t1aB
            .Cols.Add(t33)
            .Cols.Add(t34b)
            .Cols.Add(t34c)
        End With
        rm.ToSummary(t1aB)
        Dim t13a As tDocuTbl = rm.GetNew : Dim t13b As tDocuTbl = rm.GetNew : Dim t13c As tDocuTbl = rm.GetNew
        With t13a
            ' The gross amount is spelled out in words through NumSpell after Val turns it into a
            ' Double.
            .Text = .NumSpell(Val(grossAmt))
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 445
        End With

        With t13b
            .Text = "E. & O. E."
            .Font = sansSerifF8R
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 65
        End With

        With t13c
            ' Five trailing spaces keep the "For company" signature text off the right edge of the
            ' right-aligned cell.
            .Text = "For " & BusinessData.Options.Company.Name & Space(5)
            .Font = New Font("Arial", 10, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Right
        End With

        Dim table13 As tDocuTbl = rm.GetNew
        With table13
            .Cols.Add(t13a)
            .Cols.Add(t13b)
            .Cols.Add(t13c)
        End With
        rm.ToSummary(table13)


        Dim tbl28A As tDocuTbl = rm.GetNew
        Dim lastBillPrepared As Integer = 0
        ' The bill's creator ID and creation time come from its own journal row. The ID is then
        ' looked up in the usr table over the user connection to get a display name.
        lastBillPrepared = DataMaster.oSQL.Run.GetValue("Select create_user From journal where hID = " & journalID.ToString, eConnString.BussinessOrData)
        Dim payDate As Date = Now
        payDate = DataMaster.oSQL.Run.GetValue("Select createTime From journal where hID = " & journalID.ToString, eConnString.BussinessOrData)
        Dim usrNm As String = ""
        usrNm = DataMaster.oSQL.Run.GetValue("Select user_name From usr where user_id = " & lastBillPrepared.ToString, eConnString.User)

        ' When bill remarks are configured they take priority and the last-payment text is not
        ' shown. Without them, a positive last payment adds amount, date and remark. Otherwise the
        ' footer shows only the preparer and the bill's creation time.
        If Len(oOPTION1.billRemarks) > 0 Then
            If String.IsNullOrEmpty(usrNm) = True Then tbl28A.Text = "[Powered by Hisab] ::  " & oOPTION1.billRemarks Else tbl28A.Text = "[Powered by Hisab] :: Bill Prepared by : " & usrNm.ToString.Trim & " ::  " & oOPTION1.billRemarks
        Else
            If amtpaid > 0 Then
                If String.IsNullOrEmpty(usrNm) = True Then tbl28A.Text = "[Powered by Hisab] :: Last payment received " & tbl28A.RsSymbol.ToString & " " & amtpaid.ToString & "  Date : " & dtpayment.ToString("dd-MM-yyyy") & " " & lastRemark Else tbl28A.Text = "[Powered by Hisab] :: Bill Prepared by : " & usrNm.ToString.Trim & ":: Last payment received " & tbl28A.RsSymbol.ToString & " " & amtpaid.ToString & "  Date : " & dtpayment.ToString("dd-MM-yyyy") & " " & lastRemark
            Else
                If String.IsNullOrEmpty(usrNm) = True Then tbl28A.Text = "[Powered by Hisab]" Else tbl28A.Text = "[Powered by Hisab] :: Bill Prepared by : " & usrNm.ToString.Trim & " :: " & payDate.ToShortTimeString.ToString
            End If
        End If
        tbl28A.Font = sansSerifF8R
        tbl28A.Color = Color.Black
        tbl28A.Align = eHoriAlign.Left
        ' The footer is a single cell, 700 wide, placed in its own row.
        tbl28A.Width = 700

        Dim tbl28Aa As tDocuTbl = rm.GetNew
        With tbl28Aa
            .Cols.Add(tbl28A)
        End With
        rm.ToSummary(tbl28Aa)

        ' TableStop runs after the last summary row so the layout is finished before the report
        ' object is released.
        rm.TableStop()
        rm = Nothing
        Return eRepoStatus.NA
    End Function

End Class
End Namespace
