' Builds a printed tax invoice for one journal entry as a WinTable report. The bill number, date,
' amount and remarks come from the current row of BsMaster, and the charges and rounding come from
' BsTran. The party details come from the current row of BsItemLedger, and every row of its
' DataSource becomes an item line. Totals, discounts and the party's last receipt are read by SQL
' against itemtran and journal. The layout is added in a fixed order: a title, four header rows
' and a bold grid column header (all marked to repeat on each page), the item rows, then several
' summary rows and TableStop. Many cell objects are reused across summary rows with their Text
' changed between calls, so the order of assignments matters.
Imports HisabSys.Reports
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports HisabSys.PublicControls
Imports HisabSys
Imports System.Data.SqlClient

Imports gSv = HisabSys.Gui.SearchView
Imports gTx = HisabSys.Gui.Win.TextBox

Namespace HisabGST.oReports
    Partial Public Class WIN
        ''' <summary>
        ''' journalID selects the itemtran rows that are aggregated. BsMaster and BsTran may be
        ''' Nothing or empty, and the defaults declared below then stay in place. BsItemLedger is
        ''' read outside any such check, so it must be set and positioned on a row. oStatus is not
        ''' reassigned here, so the caller receives eRepoStatus.NA.
        ''' </summary>
        Public Function SaleBill7(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
            Dim oStatus As eRepoStatus = eRepoStatus.NA
            ' Page setup uses the HisabBill paper with automatic page numbers prefixed "Page :".
            ' Numbering is skipped on the first page, and the number is shifted by AdjustY 20. The
            ' preview closes after printing.
            Dim pgs As New Reports.tPgSettings
            With pgs
                .SetPaper(.Papers.HisabBill)
                .SetMargins(5, 10, 45, 30)
                .AutoPgNo.SwithOn = True
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20
                .ClosePreviewAfterPrint = True
            End With

            ' The report object is built from these settings with a wait window. Everything below
            ' adds content to it through the outer With block.
            Dim oRpt As New WinTable(pgs, 0, WinTable.eWaitWindType.WaitWind)
            With oRpt

                'get master data
                Dim billAmt As Decimal = 0
                Dim billNo As String = ""
                Dim billDate As String = ""
                Dim billRemarks As String = ""
                If BsMaster Is Nothing = False Then
                    If BsMaster.Count > 0 Then
                        billAmt = BsMaster.Current("dr_amt")
                        billNo = BsMaster.Current("voucher_id")
                        billDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        billRemarks = BsMaster.Current("journal_remarks")
                    End If
                End If

                'get tran data
                Dim Inter As Boolean = False
                Dim GrossAmt As Decimal = 0.0
                Dim AddDesp As String = "Add"
                Dim LessDesp As String = "Less"

                Dim AdjDesp As String = "Adjustment"
                Dim After As String = ""
                Dim T1 As String = ""
                Dim T11 As String = ""
                Dim AddAmt As Decimal = 0.0
                Dim LessAmt As Decimal = 0.0
                Dim AdjAmt As Decimal = 0.0
                Dim RoundOff As Decimal = 0.0
                Dim CrAcGSTN As String = ""
                Dim DLNo As String = ""
                Dim TCSamount As Decimal = 0

                Dim taxGst As Decimal = 0.0
                Dim totMrp As Decimal = 0.0
                Dim totFree As Decimal = 0.0
                Dim totTrade As Decimal = 0.0
                Dim totED As Decimal = 0.0
                Dim TradeDisc As Decimal = 0.0
                Dim iDisc As Decimal = 0.0
                Dim totDisc As Decimal = 0.0
                Dim totNett As Decimal = 0.0
                Dim totAmount As Decimal = 0.0
                Dim totItem As Integer = 0
                Dim adCash As Decimal = 0.0
                Dim remLast As String = ""
                Dim dtLast As Date = Now

                ' These three fields come from the current row of BsItemLedger, while the item
                ' loop further down walks all of its rows. OtherState later decides between the
                ' IGST layout and the CGST plus SGST layout.
                CrAcGSTN = BsItemLedger.Current("CrAcGSTN").ToString
                Inter = BsItemLedger.Current("OtherState")
                DLNo = BsItemLedger.Current("RegNo").ToString

                If BsTran Is Nothing = False Then
                    If BsTran.Count > 0 Then
                        GrossAmt = BsTran.Current("GrossAmt")
                        AddAmt = BsTran.Current("AddAmt")
                        LessAmt = BsTran.Current("LessAmt")
                        AdjAmt = BsTran.Current("AdjAmt")
                        RoundOff = BsTran.Current("RoundOffAmt")
                        T1 = BsTran.Current("T1")
                        T11 = BsTran.Current("T11")

                        ' A database null TCS amount is mapped to 0 so the Decimal assignment does
                        ' not receive DBNull.
                        If IsDBNull(BsTran.Current("TCSamount")) Then
                            TCSamount = 0
                        Else
                            TCSamount = BsTran.Current("TCSamount")
                        End If

                        ' An aggregate without GROUP BY yields one row, so the loop assigns each
                        ' total once. totMRP and totFree weight MRP by totqty and freeqty. For
                        ' example, mrpall 50 with totqty 12 and freeqty 2 adds 600 to totMRP and
                        ' 100 to totFree. totTax later drives the GST split in the footer.
                        Dim TaxMain As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                        Using reader = oSQL.Run.Reader(TaxMain, eConnString.BussinessOrData)
                            If reader.HasRows = True Then
                                Do While reader.Read
                                    totItem = CInt(reader!totCount)
                                    totMrp = CDec(reader("totMRP"))
                                    totAmount = CDec(reader("totAmount"))
                                    totTrade = CDec(reader("totTrade"))
                                    totED = CDec(reader("totED"))
                                    totFree = CDec(reader("totFree"))
                                    taxGst = CDec(reader("totTax"))
                                Loop
                            End If
                        End Using

                        ' Both discounts apply their percentage to billRate minus EDamt, times
                        ' qty. For example, idiscPercent 5, billRate 110, EDamt 10 and qty 2 give
                        ' 5 × 100 × 2 × 0.01 = 10. totDisc adds the two, and its absolute value is
                        ' what prints.
                        iDisc = CDec(oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                        TradeDisc = CDec(oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString))
                        totDisc = iDisc + TradeDisc

                        AddDesp = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        LessDesp = "Less " & BsTran.Current("LessDescription").ToString.Trim

                        ' An empty AdjDescription falls back to "Adjustment" in the IIf below.
                        AdjDesp = BsTran.Current("AdjDescription").ToString.Trim

                        AddDesp = IIf(AddDesp.Length > 0, AddDesp, "Add")
                        LessDesp = IIf(LessDesp.Length > 0, LessDesp, "Less")
                        AdjDesp = IIf(AdjDesp.Length > 0, AdjDesp, "Adjustment")
                        ' RouteName is shown in brackets after T11 in the third header row.
                        After = BsItemLedger.Current("RouteName")

                        If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                        ' This fetches the newest Receive or Journal entry for the bill's credit
                        ' account. Its date, amount and remarks feed the closing line when that
                        ' amount is above zero. If no row matches, adCash stays 0 and dtLast stays
                        ' Now, which is never printed.
                        Using res As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & Val(BsMaster.Current("CrAccID").ToString) & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)

                            If res.Rows.Count > 0 Then
                                ' The date is assigned from its string form, so it relies on VB's
                                ' implicit string-to-Date conversion.
                                dtLast = res.Rows(0).Item("journal_dt").ToString
                                adCash = Val(res.Rows(0).Item("dr_amt").ToString)
                                remLast = res.Rows(0).Item("journal_remarks").ToString
                            End If

                        End Using
                        End If

                    End If
                End If

                'get company, find & set Font
                Dim font8 As New Font("Arial", 9, FontStyle.Regular)
                ' font9 is derived from font8 through Font2Font with 11 and is used only for the
                ' "TAX INVOICE" title.
                Dim font9 As Font = .Font2Font(font8, 11)

                'DEine COlumns
                Dim invoice As tDocuTbl = .GetNew
                With invoice
                    .Text = "TAX INVOICE"
                    .Font = font9
                    .Color = Color.Black
                    .Width = 80
                    .Align = eHoriAlign.Center
                End With

                'DEine COlumns
                Dim colQty As tDocuTbl = .GetNew
                Dim colFr As tDocuTbl = .GetNew
                Dim colProduct As tDocuTbl = .GetNew
                Dim colMFG As tDocuTbl = .GetNew
                Dim colBatch As tDocuTbl = .GetNew
                Dim colExp As tDocuTbl = .GetNew
                Dim colHsn As tDocuTbl = .GetNew
                Dim colMRP As tDocuTbl = .GetNew
                Dim colBillRate As tDocuTbl = .GetNew
                Dim colDisc As tDocuTbl = .GetNew
                Dim colGST As tDocuTbl = .GetNew
                Dim colNettAmt As tDocuTbl = .GetNew
                Dim colAmt As tDocuTbl = .GetNew
                Dim colRem As tDocuTbl = .GetNew
                Dim colH1 As tDocuTbl = .GetNew


                With colQty
                    .Text = "Qty."
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 45
                End With

                With colFr
                    .Text = "Fr."
                    .Font = font8
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Width = 35
                End With

                With colProduct
                    .Text = "  Description"
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .Color = Color.Black
                    .Width = 190
                End With

                With colMFG
                    .Text = "Qty."
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 45
                End With

                With colBatch
                    .Text = "Fr."
                    .Font = font8
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Width = 35
                End With

                ' These blocks set the final MFG and Batch header text and widths, 45 and 80. The
                ' right alignment from the earlier blocks is not reset here.
                With colMFG
                    .Text = "MFG"
                    .Font = font8
                    .Color = Color.Black

                    .Width = 45
                End With
                With colBatch
                    .Text = "Batch"
                    .Font = font8
                    .Color = Color.Black

                    .Width = 80
                End With
                ' colExp gets no Color or Align here, so it keeps whatever tDocuTbl uses by
                ' default.
                With colExp
                    .Text = "Exp"
                    .Font = font8
                    .Width = 40
                End With

                With colHsn
                    .Text = "HSN"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 50
                End With

                With colMRP
                    .Text = "MRP"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With

                With colBillRate
                    .Text = "Rate"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With

                With colDisc
                    .Text = "Dis"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 35
                End With
                With colGST
                    .Text = "GST"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 35
                End With
                With colNettAmt
                    .Text = "Nett"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 55
                End With

                With colAmt
                    .Text = "Amount"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 75
                End With
                With colRem
                    .Text = "Rem"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 5
                End With
                ' colH1 starts 1 wide and is widened to 90 before it is placed in the footer.
                With colH1
                    .Text = "H1"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 1
                End With


                'define column templ
                Dim colsHead As tDocuTbl = .GetNew
                ' The header template holds 13 columns. Their widths sum to 795
                ' (45+35+190+45+80+40+50+55+55+35+35+55+75). The positions 0–12 set here are the
                ' indexes used by headClone and by every item row.
                With colsHead
                    .Cols.Add(colQty)
                    .Cols.Add(colFr)
                    .Cols.Add(colProduct)
                    .Cols.Add(colMFG)
                    .Cols.Add(colBatch)
                    .Cols.Add(colExp)
                    .Cols.Add(colHsn)
                    .Cols.Add(colMRP)
                    .Cols.Add(colBillRate)
                    .Cols.Add(colDisc)
                    .Cols.Add(colGST)
                    .Cols.Add(colNettAmt)
                    .Cols.Add(colAmt)

                End With


                '-------------------------------------
                'Report head
                '------------------------------------
                Dim Right1 As tDocuTbl = .GetNew
                Dim Left1 As tDocuTbl = .GetNew
                Dim Right2 As tDocuTbl = .GetNew
                Dim Left2 As tDocuTbl = .GetNew
                Dim Cells1 As tDocuTbl = .GetNew
                Dim Cells11 As tDocuTbl = .GetNew
                Dim Cells2 As tDocuTbl = .GetNew
                Dim Cells12 As tDocuTbl = .GetNew
                Dim AddressD1 As tDocuTbl = .GetNew
                Dim AddressD11 As tDocuTbl = .GetNew
                Dim AddressD2 As tDocuTbl = .GetNew
                Dim AddressD12 As tDocuTbl = .GetNew


                With Cells1
                    .Text = BusinessData.Options.Company.Name
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With Cells11
                    ' The memo line joins the voucher number and the formatted journal date, both
                    ' empty when BsMaster has no row.
                    .Text = "Memo No. " & billNo & "  Memo Date : " & billDate
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With Right1
                    .Cols.Add(Cells1)
                    .Cols.Add(Cells11)
                End With
                With Cells2
                    .Text = BusinessData.Options.Company.Address1
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With Cells12
                    .Text = T1
                    .Font = New Font("Arial", 11, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With Left1
                    .Cols.Add(Cells2)
                    .Cols.Add(Cells12)
                End With

                With AddressD1
                    .Text = BusinessData.Options.Company.Address2
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With AddressD11
                    ' T11 is printed followed by the route name, for example "... [Route :
                    ' North]".
                    .Text = T11 & " [Route : " & After & "]"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With
                With Right2
                    .Cols.Add(AddressD1)
                    .Cols.Add(AddressD11)
                End With

                With AddressD2
                    .Text = "GSTN : " & BusinessData.Options.Company.tin & "  DL : " & BusinessData.Options.Company.dl_no
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With AddressD12

                    ' The party identifier is labelled by its trimmed length: 15 characters print
                    ' as GSTN and 10 characters as PAN. Any other length, including empty, prints
                    ' "GSTN : N/A". The DL number is appended in every case.
                    If Len(CrAcGSTN.ToString.Trim) = 15 Then
                        .Text = "GSTN : " & CrAcGSTN & " ::  DL : " & DLNo
                    ElseIf Len(CrAcGSTN.ToString.Trim) = 10 Then
                        .Text = "PAN : " & CrAcGSTN & " ::  DL : " & DLNo
                    Else
                        .Text = "GSTN : N/A ::  DL : " & DLNo
                    End If

                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With


                With Left2
                    .Cols.Add(AddressD2)
                    .Cols.Add(AddressD12)
                End With


                'define invoice
                .ToTable(invoice, 0)
                .ToTable(Right1, 0)
                .ToTable(Left1, 0)
                .ToTable(Right2, 0)
                .ToTable(Left2, 0)

                'make fontbold for all columns
                Dim headClone As tDocuTbl = .GetClone(colsHead)
                Dim Ftmp As Font = .Font2Font(font8, FontStyle.Bold)
                With headClone
                    .Cols(0).Font = Ftmp
                    .Cols(1).Font = Ftmp
                    .Cols(2).Font = Ftmp
                    .Cols(3).Font = Ftmp
                    .Cols(4).Font = Ftmp
                    .Cols(5).Font = Ftmp
                    .Cols(6).Font = Ftmp
                    .Cols(7).Font = Ftmp
                    .Cols(8).Font = Ftmp
                    .Cols(9).Font = Ftmp
                    .Cols(10).Font = Ftmp
                    .Cols(11).Font = Ftmp
                    .Cols(12).Font = Ftmp

                End With

                With headClone
                    .Cols(0).CellBorder = eCellBorder.Grid
                    .Cols(1).CellBorder = eCellBorder.Grid
                    .Cols(2).CellBorder = eCellBorder.Grid
                    .Cols(3).CellBorder = eCellBorder.Grid
                    .Cols(4).CellBorder = eCellBorder.Grid
                    .Cols(5).CellBorder = eCellBorder.Grid
                    .Cols(6).CellBorder = eCellBorder.Grid
                    .Cols(7).CellBorder = eCellBorder.Grid
                    .Cols(8).CellBorder = eCellBorder.Grid
                    .Cols(9).CellBorder = eCellBorder.Grid
                    .Cols(10).CellBorder = eCellBorder.Grid
                    .Cols(11).CellBorder = eCellBorder.Grid
                    .Cols(12).CellBorder = eCellBorder.Grid

                End With

                'create table
                .ToTable(headClone, 0)

                ' The title, the four header rows and the column header are all registered with
                ' ToRepeat so they appear again at the top of each page.
                .ToRepeat(invoice) '1st column to be repeat on each page run
                .ToRepeat(Right1)
                .ToRepeat(Left1)
                .ToRepeat(Right2)
                .ToRepeat(Left2)
                .ToRepeat(headClone) 'head fotr column in each page



                ' All rows of the bound DataSource are printed, regardless of which row is
                ' current. DataSource is accessed late-bound through .rows.
                For Each row As DataRow In BsItemLedger.DataSource.rows

                    Dim qty As String = .FormatDec(row("qty"), 1)
                    Dim Fqty As String = .FormatDec(row("freeqty"), 1)
                    ' Names are cut to 21 characters and indented by two spaces to match the "
                    ' Description" header.
                    Dim nm As String = "  " & ModuleSystem.Left(row("nm").ToString, 21)
                    Dim mfg As String
                    ' MFG keeps at most its first 4 characters, and batch keeps at most 9 after
                    ' trimming.
                    If Len(row("MFG").ToString) > 4 Then
                        mfg = (row("MFG").ToString).Substring(0, 4)
                    Else
                        mfg = row("MFG").ToString
                    End If
                    Dim batch As String = ModuleSystem.Left(row("mybatch").ToString.Trim, 9)
                    Dim exp As String
                    ' A non-empty expiry is printed as a two-digit month and a two-digit year. An
                    ' empty value prints nothing.
                    If row("expdt").ToString <> "" Then
                        exp = CDate(row("expdt")).ToString("MM/yy")
                    Else
                        exp = ""
                    End If
                    Dim hsn As String
                    ' HSN is trimmed and limited to 6 characters, and blank stays blank.
                    If row("HSN").ToString.Trim = "" Then
                        hsn = ""
                    Else
                        hsn = ModuleSystem.Left(row("hsn").ToString.Trim, 6)
                    End If
                    Dim mrp As String = .FormatDec(row("mrpall"), 2)
                    Dim srate As String = .FormatDec(row("billrate"), 2)
                    ' The discount column adds the absolute values of both percentages. For
                    ' example, trade -2 and item 3 print as 5.0.
                    Dim disc As String = .FormatDec(Math.Abs(row("tradediscpercent")) + Math.Abs(row("idiscPercent")), 1)
                    Dim gst As String = .FormatDec(row("taxpercent"), 0)
                    Dim nettamt As String

                    ' The per-unit nett spreads NetAmt over paid plus free quantity. For example,
                    ' 100 / (8 + 2) gives 10.00. When NetAmt or the total quantity is not
                    ' positive, "0" is printed, which avoids dividing by zero.
                    If row("NetAmt") > 0 And (row("qty") + row("freeqty")) > 0 Then
                        nettamt = .Tools.FormatDec(row("NetAmt") / (row("qty") + row("freeqty")), 2)
                    Else
                        nettamt = "0"
                    End If


                    Dim total As String = .FormatDec(row("NetAmt"), 2)
                    Dim [rem] As String = row("remarks").ToString.Trim
                    Dim spl As String = row("DrugType").ToString.Trim
                    ' colProduct and colMRP are shared objects, so their fonts are reset on every
                    ' iteration. This keeps one row's underline or bold style from carrying into
                    ' the next row. When a row has remarks, both cells are underlined.
                    If Len([rem]) > 0 Then
                        colProduct.Font = New Font("Arial", 8, FontStyle.Underline)
                        colMRP.Font = New Font("Arial", 9, FontStyle.Underline)
                    Else
                        colProduct.Font = New Font("Arial", 8, FontStyle.Regular)
                        colMRP.Font = New Font("Arial", 9, FontStyle.Regular)
                    End If
                    ' A DrugType adds its first two characters in brackets, for example "  ABC
                    ' Tab(Sc)". The product font then becomes bold, overriding the underline set
                    ' just above.
                    If Len(spl) > 0 Then
                        nm = "  " & ModuleSystem.Left(row("nm").ToString, 21) & "(" & ModuleSystem.Left(row("DrugType").ToString, 2) & ")"
                        colProduct.Font = New Font("Arial", 8, FontStyle.Bold)
                    End If
                    ' The row adds the same column cells in the same order as colsHead, so indexes
                    ' 0–12 below line up with the header.
                    Dim tmpRow As tDocuTbl = .GetNew
                    With tmpRow
                        .Cols.Add(colQty)
                        .Cols.Add(colFr)
                        .Cols.Add(colProduct)
                        .Cols.Add(colMFG)
                        .Cols.Add(colBatch)
                        .Cols.Add(colExp)
                        .Cols.Add(colHsn)
                        .Cols.Add(colMRP)
                        .Cols.Add(colBillRate)
                        .Cols.Add(colDisc)
                        .Cols.Add(colGST)
                        .Cols.Add(colNettAmt)
                        .Cols.Add(colAmt)
                    End With
                    ' Each cell's Text is set to this item's formatted value. dEcPlace or DecPlace
                    ' is set on quantity, free, HSN, discount and GST. Underline on the product
                    ' and MRP cells follows the remarks check.
                    With tmpRow
                        .Cols(0).Text = qty
                        .Cols(0).dEcPlace = 1
                        .Cols(1).Text = Fqty
                        .Cols(1).dEcPlace = 1
                        If Len([rem]) > 0 Then
                            .Cols(2).Underline = True
                        Else
                            .Cols(2).Underline = False
                        End If

                        .Cols(2).Text = nm
                        .Cols(3).Text = mfg
                        .Cols(4).Text = batch
                        .Cols(4).SkipAsNumber = True
                        .Cols(5).Text = exp
                        .Cols(6).Text = hsn
                        .Cols(6).DecPlace = 0
                        If Len([rem]) > 0 Then
                            .Cols(7).Underline = True
                        Else
                            .Cols(7).Underline = False
                        End If
                        .Cols(7).Text = mrp
                        .Cols(8).Text = srate
                        .Cols(9).Text = disc
                        .Cols(9).dEcPlace = 1
                        .Cols(10).Text = gst
                        .Cols(10).DecPlace = 0
                        .Cols(11).Text = nettamt
                        .Cols(12).Text = total
                    End With
                    ' Each item row is appended to the table before the next iteration rebuilds
                    ' it.
                    .ToTable(tmpRow, 0)

                Next

                '------------------------------
                'Footer Left
                '------------------------------
                Dim headLeft1 As tDocuTbl = .GetNew
                Dim headLeft2 As tDocuTbl = .GetNew
                Dim headLeft3 As tDocuTbl = .GetNew
                Dim headLeft4 As tDocuTbl = .GetNew
                Dim headLeft5 As tDocuTbl = .GetNew
                Dim headLeft6 As tDocuTbl = .GetNew
                Dim headLeft7 As tDocuTbl = .GetNew

                With headLeft1
                    .Text = "Tot Items"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With

                With headLeft2
                    .Text = "Taxable Amt"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With

                With headLeft3
                    .Text = "Tot ED"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With

                With headLeft4
                    .Text = "Tot Free"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With

                With headLeft5
                    .Text = "Tot GST"
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                ' colH1 is widened to 90 so it works as an empty gap between the tax cells and the
                ' gross-total cells.
                With colH1
                    .Text = ""
                    .Width = 90
                End With
                With headLeft6
                    .Text = "Gross Total"
                    .Align = eHoriAlign.Right
                    .Width = 160
                End With

                With headLeft7
                    .Text = oRpt.FormatDec(totTrade, 2)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With

                ' The label row gets a left border on each of its eight cells.
                Dim foot1 As tDocuTbl = .GetNew
                With foot1
                    .Cols.Add(headLeft1)
                    .Cols.Add(headLeft2)
                    .Cols.Add(headLeft3)
                    .Cols.Add(headLeft4)
                    .Cols.Add(headLeft5)
                    .Cols.Add(colH1)
                    .Cols.Add(headLeft6)
                    .Cols.Add(headLeft7)
                End With
                With foot1
                    .Cols(0).CellBorder = eCellBorder.Left
                    .Cols(1).CellBorder = eCellBorder.Left
                    .Cols(2).CellBorder = eCellBorder.Left
                    .Cols(3).CellBorder = eCellBorder.Left
                    .Cols(4).CellBorder = eCellBorder.Left
                    .Cols(5).CellBorder = eCellBorder.Left
                    .Cols(6).CellBorder = eCellBorder.Left
                    .Cols(7).CellBorder = eCellBorder.Left
                End With

                ' The final label texts are assigned here, after the With blocks and before
                ' ToSummary(foot1). The value texts below overwrite them only after that call.
                headLeft1.Text = .GetCasing("Tot Items", eStrngCase.Proper)
                headLeft2.Text = .GetCasing("Taxable AMT", eStrngCase.Proper)
                ' For intra-state bills, two tax labels (CGST and SGST) are shown. For inter-state
                ' bills only IGST is shown and the fourth cell is blank.
                If Inter = False Then
                    headLeft3.Text = "Tot CGST"
                    headLeft4.Text = "Tot SGST"
                Else
                    headLeft3.Text = "Tot IGST"
                    headLeft4.Text = ""
                End If
                headLeft5.Text = "Tot GST"
                headLeft6.Text = .GetCasing("Gross Total", eStrngCase.Proper)
                headLeft7.Text = oRpt.FormatDec(totAmount, 2)
                .ToSummary(foot1)


                ' The value row reuses the same cells in the same order, with borders set to None.
                Dim foot1Value As tDocuTbl = .GetNew
                With foot1Value
                    .Cols.Add(headLeft1)
                    .Cols.Add(headLeft2)
                    .Cols.Add(headLeft3)
                    .Cols.Add(headLeft4)
                    .Cols.Add(headLeft5)
                    .Cols.Add(colH1)
                    .Cols.Add(headLeft6)
                    .Cols.Add(headLeft7)
                End With
                With foot1Value
                    .Cols(0).CellBorder = eCellBorder.None
                    .Cols(1).CellBorder = eCellBorder.None
                    .Cols(2).CellBorder = eCellBorder.None
                    .Cols(3).CellBorder = eCellBorder.None
                    .Cols(4).CellBorder = eCellBorder.None
                    .Cols(5).CellBorder = eCellBorder.None
                    .Cols(6).CellBorder = eCellBorder.None
                    .Cols(7).CellBorder = eCellBorder.None
                End With

                ' Intra-state tax is split evenly. For example, taxGst 36.50 prints 18.25 as CGST
                ' and 18.25 as SGST. Inter-state prints the full 36.50 as IGST.
                headLeft1.Text = .FormatDec(totItem, 0)
                headLeft2.Text = .FormatDec(billAmt, 2)
                If Inter = False Then

                    headLeft3.Text = .FormatDec(taxGst / 2, 2)
                    headLeft4.Text = .FormatDec(taxGst / 2, 2)
                Else
                    headLeft3.Text = .FormatDec(taxGst, 2)
                    headLeft4.Text = ""
                End If
                headLeft5.Text = .FormatDec(taxGst, 2)
                ' In this row the last two cells show the add-charge description and AddAmt. The
                ' label row above showed "Gross Total" with totAmount in the same positions.
                headLeft6.Text = .GetCasing(AddDesp, eStrngCase.Proper)
                headLeft7.Text = .FormatDec(AddAmt, 2)
                .ToSummary(foot1Value)



                ' The next summary row holds free total, total discount, the "Total MRP" label,
                ' the less-charge description and LessAmt. footerPart8 is used later in the
                ' adjustment row.
                Dim footerPart1 As tDocuTbl = .GetNew
                Dim footerPart2 As tDocuTbl = .GetNew
                Dim footerPart3 As tDocuTbl = .GetNew
                Dim footerPart4 As tDocuTbl = .GetNew
                Dim footerPart5 As tDocuTbl = .GetNew
                Dim footerPart6 As tDocuTbl = .GetNew
                Dim footerPart7 As tDocuTbl = .GetNew
                Dim footerPart8 As tDocuTbl = .GetNew
                With footerPart1
                    .Text = "Tot Free"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With footerPart2

                    ' Inside this nested With the leading dot resolves to footerPart2, so
                    ' FormatDec is called on the tDocuTbl and not on oRpt. The same applies to
                    ' FormatDec, GetCasing, NumSpell and RsSymbol inside the other nested blocks.
                    .Text = .FormatDec(totFree, 2)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With footerPart3
                    .Text = "Tot Discount"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With footerPart4

                    .Text = .FormatDec(Math.Abs(totDisc), 2)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With footerPart5
                    .Text = "Total MRP"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With footerPart6
                    .Text = .GetCasing(LessDesp, eStrngCase.Proper)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 250
                End With
                With footerPart7

                    .Text = .FormatDec(LessAmt, 2)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With
                ' FP6 is added to the summary before footerPart3 and footerPart5 are changed for a
                ' later row.
                Dim FP6 As tDocuTbl = .GetNew
                With FP6
                    .Cols.Add(footerPart1)
                    .Cols.Add(footerPart2)
                    .Cols.Add(footerPart3)
                    .Cols.Add(footerPart4)
                    .Cols.Add(footerPart5)
                    .Cols.Add(footerPart6)
                    .Cols.Add(footerPart7)

                End With
                .ToSummary(FP6)
                '--------------------------
                'Ends Here for Footer Left
                '--------------------------

                '--------------------------------------
                'Footer right
                '------------------------------------
                Dim AdjHead As tDocuTbl = .GetNew
                Dim AdjVal2 As tDocuTbl = .GetNew
                Dim AdjTot6 As tDocuTbl = .GetNew
                Dim AdjTot7 As tDocuTbl = .GetNew

                With AdjHead

                    .Text = "Adjustment"
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 270
                End With
                With footerPart8

                    .Text = .FormatDec(Math.Abs(totDisc), 2)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 90
                End With
                With AdjVal2
                    .Text = .FormatDec(totMrp, 2)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 90
                End With
                With AdjTot6
                    .Text = .GetCasing(LessDesp, eStrngCase.Proper)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 250
                End With
                With AdjTot7

                    .Text = .FormatDec(LessAmt, 2)
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With
                Dim FP5 As tDocuTbl = .GetNew
                With FP5
                    .Cols.Add(AdjHead)
                    .Cols.Add(footerPart8)
                    .Cols.Add(AdjVal2)
                    .Cols.Add(AdjTot6)
                    .Cols.Add(AdjTot7)
                End With
                ' The adjustment label goes through GetCasing with the Proper option. An empty
                ' description has already been replaced by "Adjustment".
                AdjHead.Text = .GetCasing(AdjDesp, eStrngCase.Proper)
                footerPart8.Text = .FormatDec(AdjAmt, 2)
                AdjVal2.Text = .FormatDec(totMrp, 2)
                AdjTot6.Text = "Round Off"
                AdjTot7.Text = .FormatDec(RoundOff, 2)
                .ToSummary(FP5)

                ' footerPart3 is reused as a 600-wide note cell after FP6 was already given to
                ' ToSummary. Its text is filled by the balance and remarks logic below.
                With footerPart3

                    .Text = ""
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 600
                End With


                Dim ObV As Decimal
                'Upper Note Section
                If ModuleMain1.oOPTION1.PrintBalanceOnBill AndAlso BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    ObV = 0
                    ObV = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & Val(BsMaster.Current("CrAccID").ToString), eConnString.BussinessOrData)
                    If IsDBNull(ObV) Then
                    Else
                        If ObV <> 0 Then
                            ObV = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & Val(BsMaster.Current("CrAccID").ToString), eConnString.BussinessOrData)
                        Else
                            ObV = 0
                        End If
                    End If

                    ' There are four outcomes. With only remarks, the remarks print. With only a
                    ' non-zero balance, the balance sentence prints. With both, they are joined
                    ' with " :: ". With neither, the cell keeps the empty text set above.
                    If ObV = 0 And Len(billRemarks) > 0 Then
                        footerPart3.Text = billRemarks
                    ElseIf Len(billRemarks) = 0 And ObV <> 0 Then
                        footerPart3.Text = "Last ledger Balance is " & .FormatDec(ObV, 2).ToString
                    ElseIf ObV <> 0 And Len(billRemarks) > 0 Then
                        footerPart3.Text = "Last ledger Balance is " & .FormatDec(ObV, 2).ToString & " :: " & billRemarks
                    End If
                Else
                    ' Without the balance option, only the bill remarks are printed, and they are
                    ' empty when none exist.
                    If Len(billRemarks) > 0 Then
                        footerPart3.Text = billRemarks
                    Else
                        footerPart3.Text = ""
                    End If
                End If


                ' footerPart5 and footerPart6 are relabelled for the nett row. It shows "NETT
                ' (Round)" and GrossAmt in bold, next to the note cell.
                footerPart5.Width = 100
                footerPart5.Text = "NETT (Round)"
                footerPart6.Text = .FormatDec(GrossAmt, 2)
                footerPart6.Bold = True
                Dim FP3 As tDocuTbl = .GetNew
                With FP3
                    .Cols.Add(footerPart3)
                    .Cols.Add(footerPart5)
                    .Cols.Add(footerPart6)
                End With
                .ToSummary(FP3)


                Dim footerPart0 As tDocuTbl = .GetNew
                Dim footerPart00 As tDocuTbl = .GetNew
                Dim footerPart000 As tDocuTbl = .GetNew
                With footerPart0

                    ' NumSpell receives GrossAmt through Val. This cell is 445 wide, leaving room
                    ' for "E. & O. E." and the signature cell.
                    .Text = .NumSpell(Val(GrossAmt))
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 445
                End With
                With footerPart00
                    .Text = "E. & O. E."
                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 65
                End With
                With footerPart000
                    ' The signature cell reads "For " plus the company name with five trailing
                    ' spaces. It has no explicit width, unlike the other cells.
                    .Text = "For " & BusinessData.Options.Company.Name & Space(5)
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                End With
                Dim FP00 As tDocuTbl = .GetNew
                With FP00
                    .Cols.Add(footerPart0)
                    .Cols.Add(footerPart00)
                    .Cols.Add(footerPart000)
                End With
                .ToSummary(FP00)

                'Footer end line
                Dim oRow As tDocuTbl = .GetNew
                With oRow
                    ' A configured bill remark from options takes precedence over the last-payment
                    ' line. The payment text prints only when the last receipt amount is above
                    ' zero, with its date as dd-MM-yyyy and its remarks.
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Text = "[Powered by Hisab] :: " & ModuleMain1.oOPTION1.billRemarks
                    Else
                        If adCash > 0 Then
                            .Text = "[Powered by Hisab] :: Last payment received " & .RsSymbol.ToString & " " & adCash.ToString & "  Date : " & dtLast.ToString("dd-MM-yyyy") & " " & remLast
                        Else
                            .Text = "[Powered by Hisab]"
                        End If

                    End If

                    .Font = font8
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 700
                End With
                Dim FP As tDocuTbl = .GetNew
                With FP
                    .Cols.Add(oRow)
                End With
                .ToSummary(FP)

                ' TableStop closes the table after all rows and summaries have been added. Nothing
                ' should be appended after it.
                .TableStop()

            End With

            Return oStatus
        End Function
    End Class
End Namespace
