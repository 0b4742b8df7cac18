' Builds a printed tax invoice for one sales journal and returns a report status. Header values
' come from the current rows of the three binding sources. Bill-wide totals come from aggregate
' SQL queries on itemtran filtered by journalID, and the party's last receipt and ledger balance
' are looked up separately. Everything is written through one WinTable in a fixed order: heading
' rows go to ToTable and are then registered with ToRepeat, one ToTable row is written per item
' row, summary rows go to ToSummary, and TableStop closes the table. The returned status is the NA
' value it is initialised with.
Imports System.Data.SqlClient
Imports HisabSys.Reports
Imports HisabSys.ModuleSystem
Imports HisabSys.DataMaster
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports HisabSys.AdjustAttendence
Imports HisabSys
Imports HisabGST.ModuleMain1
Imports HisabSys.BusinessData

Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' journalID filters every itemtran and journal query. BsMaster supplies the bill number, date,
    ''' amount and remarks. BsTran supplies the add, less, round-off and gross figures, and
    ''' BsItemLedger supplies the party fields and the item rows that are printed.
    ''' </summary>
    Function SaleBill5(journalID As Integer, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
        Dim oRes As eRepoStatus = eRepoStatus.NA

        ' Sets the page layout before the table is created, because the WinTable constructor
        ' receives these settings. Automatic page numbering prints "Page :" and leaves the first
        ' page unnumbered. The preview closes once the bill has printed.
        Dim oPG As New tPgSettings
        With oPG
            .SetPaper(.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With

        ' bi is a second reference to this same WinTable, so calls made through oT and through bi
        ' act on one table.
        Dim oT As New WinTable(oPG, 0, WinTable.eWaitWindType.WaitWind)
        Dim bi As WinTable = oT
        Dim sBillAmount As Decimal = 0
        Dim sBillNo As String = ""
        Dim sBillDate As String = ""
        Dim sBillRemarks As String = ""
        ' If BsMaster is missing or empty, the bill number, date and remarks stay empty and the
        ' bill amount stays zero. The memo line and the Taxable Amt cell then print blank or zero.
        If BsMaster IsNot Nothing Then
            If BsMaster.Count > 0 Then
                sBillAmount = BsMaster.Current("dr_amt")
                sBillNo = BsMaster.Current("voucher_id")
                ' DateAny formats the raw journal_dt value into the text shown beside "Memo Date
                ' :".
                sBillDate = bi.Tools.DateAny((BsMaster.Current("journal_dt")))
                sBillRemarks = BsMaster.Current("journal_remarks")
            End If
        End If

        Dim sOtherState As Boolean = False
        Dim sGrossAmt As Decimal = 0
        Dim sAddAmt As Decimal = 0
        Dim sLessAmt As Decimal = 0
        Dim sRoundOff As Decimal = 0
        Dim sTCSAmount As Decimal = 0
        Dim sVoucherType As String = ""
        Dim sFssaiNo As String = ""
        Dim sGstNo As String = ""
        Dim sAddNarration As String = "Add"
        Dim sLessNarration As String = "Less"
        Dim sRouteName As String = ""
        Dim sAdjustment As String = "Adjustment"
        Dim sCrAccGSTN As String = ""


        Dim sAdjAmt As Decimal = 0
        Dim iItemCount As Integer = 0
        Dim sTotMRP As Decimal = 0
        Dim sTotED As Decimal = 0
        Dim sTotFree As Decimal = 0
        Dim sTotDiscountWithSchemeDetail As Decimal = 0
        Dim sTotDiscTrade As Decimal = 0
        Dim sTotDiscItem As Decimal = 0
        Dim sTotTax As Decimal = 0
        Dim sTotAmount As Decimal = 0
        Dim sTotTrade As Decimal = 0
        ' Starts as the current time. It only takes a journal date when a matching payment row is
        ' found, and the note at the end shows it only when the last amount is positive.
        Dim sLastBillDate As Date = Now
        Dim sLastBillAmount As Decimal = 0
        Dim sLastBillRemarks As String = ""

        ' Unlike BsMaster and BsTran, BsItemLedger is read with no Nothing or Count check, so the
        ' caller must pass it with a current row. Its RegNo value is printed after "DL :" on the
        ' party line.
        sCrAccGSTN = BsItemLedger.Current("CrAcGSTN").ToString
        sOtherState = BsItemLedger.Current("OtherState")
        sGstNo = BsItemLedger.Current("RegNo").ToString


        If BsTran IsNot Nothing Then
            If BsTran.Count > 0 Then
                sGrossAmt = BsTran.Current("GrossAmt")
                sAddAmt = BsTran.Current("AddAmt")
                sLessAmt = BsTran.Current("LessAmt")
                sAdjAmt = BsTran.Current("AdjAmt")
                sRoundOff = BsTran.Current("RoundOffAmt")
                sVoucherType = BsTran.Current("T1")
                sFssaiNo = BsTran.Current("T11")
                ' A null TCS amount on the transaction row is read as zero instead of being cast
                ' from DBNull.
                If IsDBNull(BsTran.Current("TCSamount")) Then
                    sTCSAmount = 0
                Else
                    sTCSAmount = BsTran.Current("TCSamount")
                End If

                ' One aggregate row holds the bill totals. totMRP is mrpall × totqty, totTrade is
                ' billRate × qty, totED is EDamt × qty, totFree is mrpall × freeqty, and totAmount
                ' and totTax sum NetAmt and TaxAmt. For example, two lines of 10 × 12.00 and 5 ×
                ' 20.00 give totTrade 220.00.
                Dim Qry As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                Using dr As SqlDataReader = oSQL.Run.Reader(Qry, eConnString.BussinessOrData)
                    If dr.HasRows Then
                        ' The query has no GROUP BY, so the loop reads a single row.
                        While dr.Read
                            iItemCount = dr.Item("totCount")
                            sTotMRP = dr.Item("totMRP")
                            sTotAmount = dr.Item("totAmount")
                            sTotTrade = dr.Item("totTrade")
                            sTotED = dr.Item("totED")
                            sTotFree = dr.Item("totFree")
                            sTotTax = dr.Item("totTax")
                        End While
                    End If
                End Using

                ' Item and trade discounts are both computed on billRate net of EDamt. With
                ' idiscPercent 5, billRate 100, EDamt 0 and qty 10, the result is 5 × 100 × 10 ×
                ' 0.01 = 50.00.
                sTotDiscItem = oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                sTotDiscTrade = oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)

                ' This sum is printed as "Tot Discount". It goes through Math.Abs there, so a
                ' negative total prints as a positive figure.
                sTotDiscountWithSchemeDetail = sTotDiscItem + sTotDiscTrade
                ' The narrations become labels in the summary rows. The Add text is shown beside
                ' the add amount, and the Less text is shown beside the less amount.
                sAddNarration = "Add " & BsTran.Current("AddDescription").ToString.Trim
                sLessNarration = "Less " & BsTran.Current("LessDescription").ToString.Trim
                sAdjustment = BsTran.Current("AdjDescription").ToString.Trim
                sAddNarration = IIf(sAddNarration.Length > 0, sAddNarration, "Add")
                sLessNarration = IIf(sLessNarration.Length > 0, sLessNarration, "Less")
                ' A blank AdjDescription falls back to "Adjustment".
                sAdjustment = IIf(sAdjustment.Length > 0, sAdjustment, "Adjustment")
                sRouteName = BsItemLedger.Current("RouteName")

                ' With a BsMaster current row, the newest Receive or Journal entry for the party
                ' becomes the "last payment" shown in the footer note.
                If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                ' Returns one row at most. The newest journal_dt wins, and the party is matched on
                ' BsMaster's CrAccID.
                Using dtLast As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                    If dtLast.Rows.Count > 0 Then
                        sLastBillDate = dtLast.Rows(0).Item("journal_dt").ToString
                        ' Val turns the amount's text into a number, so the comparison with zero
                        ' later on uses a numeric value.
                        sLastBillAmount = Val(dtLast.Rows(0).Item("dr_amt").ToString)
                        sLastBillRemarks = dtLast.Rows(0).Item("journal_remarks").ToString
                    End If
                End Using
                End If
            End If
        End If
        Dim oFont As New Font("Arial", 9, FontStyle.Regular)
        ' This font is used only for the "TAX INVOICE" heading.
        Dim oFontBold As Font = bi.Font2Font(oFont, 11)

        ' The heading row is the first row written and the first row registered with ToRepeat.
        Dim oDocuBillHeading1 As tDocuTbl = bi.GetNew()
        With oDocuBillHeading1
            .Text = "TAX INVOICE"
            .Font = oFontBold
            .Color = Color.Black
            .Width = 80
            .Align = eHoriAlign.Center
        End With

        ' The first twelve of these objects are the item-grid columns. They are reused for the
        ' header clone and for every item row, so their widths set the grid layout.
        Dim oDocuCol1 As tDocuTbl = bi.GetNew
        Dim oDocuCol2 As tDocuTbl = bi.GetNew
        Dim oDocuCol3 As tDocuTbl = bi.GetNew
        Dim oDocuCol4 As tDocuTbl = bi.GetNew
        Dim oDocuCol5 As tDocuTbl = bi.GetNew
        Dim oDocuCol6 As tDocuTbl = bi.GetNew
        Dim oDocuCol7 As tDocuTbl = bi.GetNew
        Dim oDocuCol8 As tDocuTbl = bi.GetNew
        Dim oDocuCol9 As tDocuTbl = bi.GetNew
        Dim oDocuCol10 As tDocuTbl = bi.GetNew
        Dim oDocuCol11 As tDocuTbl = bi.GetNew
        Dim oDocuCol12 As tDocuTbl = bi.GetNew
        Dim oDocuCol14 As tDocuTbl = bi.GetNew
        Dim oDocuCol15 As tDocuTbl = bi.GetNew
        With oDocuCol1
            .Text = "Qty."
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 45
        End With

        With oDocuCol2
            .Text = "Fr."
            .Font = oFont
            .Align = eHoriAlign.Right
            .Color = Color.Black
            .Width = 40
        End With

        ' The description column has its own smaller font. The item loop later switches it to
        ' underlined or bold per row.
        With oDocuCol3
            .Text = "  Description"
            .Font = New Font("Arial", 8, FontStyle.Regular)
            .Color = Color.Black
            .Width = 200
        End With

        With oDocuCol4
            .Text = "Batch"
            .Font = oFont
            .Color = Color.Black
            .Width = 104
        End With

        With oDocuCol5
            .Text = "HSN"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 50
        End With
        With oDocuCol6
            .Text = "MRP"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With oDocuCol7
            .Text = "Rate"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With oDocuCol8
            .Text = "I.Dis"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 40
        End With

        With oDocuCol9
            .Text = "T.Dis"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 40
        End With

        With oDocuCol10
            .Text = "GST"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 35
        End With

        With oDocuCol11
            .Text = "Nett"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With oDocuCol12
            .Text = "Amount"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        With oDocuCol14
            .Text = "Rem"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 5
        End With

        With oDocuCol15
            .Text = "H1"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 1
        End With

        ' Column order fixes the indexes that the later code uses: 0 Qty, 1 Free, 2 Description, 3
        ' Batch, 4 HSN, 5 MRP, 6 Rate, 7 I.Dis, 8 T.Dis, 9 GST, 10 Nett, 11 Amount. Reordering the
        ' Cols.Add calls shifts every Cols(n) assignment below.
        Dim oDocuRow1 As tDocuTbl = bi.GetNew
        With oDocuRow1
            .Cols.Add(oDocuCol1)
            .Cols.Add(oDocuCol2)
            .Cols.Add(oDocuCol3)
            .Cols.Add(oDocuCol4)
            .Cols.Add(oDocuCol5)
            .Cols.Add(oDocuCol6)
            .Cols.Add(oDocuCol7)
            .Cols.Add(oDocuCol8)
            .Cols.Add(oDocuCol9)
            .Cols.Add(oDocuCol10)
            .Cols.Add(oDocuCol11)
            .Cols.Add(oDocuCol12)
        End With


        ' The company block has four two-column rows, each with 400-wide company text on the left.
        ' The pairs are: name with memo number and date, Address1 with voucher type (T1), Address2
        ' with T11, and company GSTN with party GSTN.
        Dim oDocuRow21 As tDocuTbl = bi.GetNew
        Dim oDocuRow22 As tDocuTbl = bi.GetNew
        Dim oDocuCol26 As tDocuTbl = bi.GetNew
        Dim oDocuRow23 As tDocuTbl = bi.GetNew
        Dim oDocuCol24 As tDocuTbl = bi.GetNew
        Dim oDocuCol27 As tDocuTbl = bi.GetNew
        Dim oDocuCol22 As tDocuTbl = bi.GetNew
        Dim oDocuCol25 As tDocuTbl = bi.GetNew
        Dim oDocuCol29 As tDocuTbl = bi.GetNew
        Dim oDocuCol30 As tDocuTbl = bi.GetNew
        Dim oDocuCol28 As tDocuTbl = bi.GetNew
        Dim oDocuCol31 As tDocuTbl = bi.GetNew

        With oDocuCol24
            .Text = HisabSys.BusinessData.Options.Company.Name
            .Font = New Font("Arial", 12, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With oDocuCol27
            .Text = "Memo No. " & sBillNo & "  Memo Date : " & sBillDate
            .Font = New Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With oDocuRow21
            .Cols.Add(oDocuCol24)
            .Cols.Add(oDocuCol27)
        End With

        With oDocuCol22
            .Text = HisabSys.BusinessData.Options.Company.Address1
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With oDocuCol25
            .Text = sVoucherType
            .Font = New Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With oDocuRow22
            .Cols.Add(oDocuCol22)
            .Cols.Add(oDocuCol25)
        End With
        With oDocuCol29
            .Text = HisabSys.BusinessData.Options.Company.Address2
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With oDocuCol30
            .Text = sFssaiNo
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        ' oDocuCol26 gets child columns and is written like the other rows, so it serves as the
        ' third company row.
        With oDocuCol26
            .Cols.Add(oDocuCol29)
            .Cols.Add(oDocuCol30)
        End With

        With oDocuCol28
            ' The company DL number is appended only when dl_no has text. Otherwise the cell shows
            ' just the GSTN.
            .Text = "GSTN : " & HisabSys.BusinessData.Options.Company.tin & IIf(Len(HisabSys.BusinessData.Options.Company.dl_no) > 0, "  DL : " & HisabSys.BusinessData.Options.Company.dl_no, "")
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With oDocuCol31
            ' The trimmed length of the party's number picks the label. 15 characters print as
            ' "GSTN :", 10 characters print as "PAN :", and any other length, including empty,
            ' prints "GSTN : N/A". Each case appends " ::  DL : " and the RegNo only when RegNo is
            ' not empty.
            Select Case Len(sCrAccGSTN.ToString.Trim)
                Case 15
                    .Text = "GSTN : " & sCrAccGSTN & IIf(Len(sGstNo) > 0, " ::  DL : " & sGstNo, "")
                Case 10
                    .Text = "PAN : " & sCrAccGSTN & IIf(Len(sGstNo) > 0, " ::  DL : " & sGstNo, "")
                Case Else
                    .Text = "GSTN : N/A" & IIf(Len(sGstNo) > 0, " ::  DL : " & sGstNo, "")
            End Select
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With oDocuRow23
            .Cols.Add(oDocuCol28)
            .Cols.Add(oDocuCol31)
        End With

        ' The heading rows are written in top-to-bottom order before the column header and before
        ' any item row.
        bi.ToTable(oDocuBillHeading1, 0)
        bi.ToTable(oDocuRow21, 0)
        bi.ToTable(oDocuRow22, 0)
        bi.ToTable(oDocuCol26, 0)
        bi.ToTable(oDocuRow23, 0)

        ' Clones the column header so that bolding and bottom borders apply only to the printed
        ' header. The twelve column objects keep the regular font and no border for the item rows.
        Dim oDocuRow10 As tDocuTbl = bi.GetClone(oDocuRow1)
        ' This Font2Font call passes a FontStyle, whereas the one at the top passes a size.
        Dim font11 As Font = bi.Font2Font(oFont, FontStyle.Bold)
        With oDocuRow10
            .Cols(0).Font = font11
            .Cols(1).Font = font11
            .Cols(2).Font = font11
            .Cols(3).Font = font11
            .Cols(4).Font = font11
            .Cols(5).Font = font11
            .Cols(6).Font = font11
            .Cols(7).Font = font11
            .Cols(8).Font = font11
            .Cols(9).Font = font11
            .Cols(10).Font = font11
            .Cols(11).Font = font11
        End With

        With oDocuRow10
            .Cols(0).CellBorder = eCellBorder.Bottom
            .Cols(1).CellBorder = eCellBorder.Bottom
            .Cols(2).CellBorder = eCellBorder.Bottom
            .Cols(3).CellBorder = eCellBorder.Bottom
            .Cols(4).CellBorder = eCellBorder.Bottom
            .Cols(5).CellBorder = eCellBorder.Bottom
            .Cols(6).CellBorder = eCellBorder.Bottom
            .Cols(7).CellBorder = eCellBorder.Bottom
            .Cols(8).CellBorder = eCellBorder.Bottom
            .Cols(9).CellBorder = eCellBorder.Bottom
            .Cols(10).CellBorder = eCellBorder.Bottom
            .Cols(11).CellBorder = eCellBorder.Bottom
        End With

        bi.ToTable(oDocuRow10, 0)

        ' Every row written with ToTable above is also passed to ToRepeat, in the same order. A
        ' heading row added or removed in one list has to be matched in the other.
        bi.ToRepeat(oDocuBillHeading1)
        bi.ToRepeat(oDocuRow21)
        bi.ToRepeat(oDocuRow22)
        bi.ToRepeat(oDocuCol26)
        bi.ToRepeat(oDocuRow23)
        bi.ToRepeat(oDocuRow10)

        Dim r As DataRow
        Dim sFree As String
        Dim sItemName As String
        Dim sBatch As String
        Dim sHSN As String
        ' Iterates the Rows of the underlying source rather than the BindingSource itself, so the
        ' BindingSource's position, sort or filter does not change which items print or their
        ' order.
        For Each r In BsItemLedger.DataSource.Rows
            ' Quantities keep one decimal place. Free quantity uses the same format so the two
            ' columns line up.
            Dim sQty As String = bi.FormatDec(r("qty"), 1)
            sFree = bi.FormatDec(r("freeqty"), 1)

            ' The item name is indented by two spaces and cut to 23 characters. Batch is cut to 12
            ' characters and HSN to 6, which keeps them inside their fixed column widths.
            sItemName = "  " & Left(r("nm").ToString, 23)
            sBatch = Left(r("mybatch").ToString.Trim, 12)
            If r("HSN").ToString.Trim = "" Then
                sHSN = ""
            Else
                sHSN = Left(r("hsn").ToString.Trim, 6)
            End If
            Dim sMRP As String = bi.FormatDec(r("mrpall"), 2)
            Dim sRate As String = bi.FormatDec(r("billrate"), 2)

            ' Math.Abs prints discount percents without a sign, so a stored -2.5 shows as 2.5.
            Dim sDisC2 As String = bi.FormatDec(Math.Abs(r("idiscPercent")), 1)
            Dim sTDisc As String = bi.FormatDec(Math.Abs(r("tradediscpercent")), 1)


            Dim sTaxpercent As String = bi.FormatDec(r("taxpercent"), 0)
            Dim sNett As String
            ' Nett is the per-unit price spread over paid plus free units. With NetAmt 1050, qty
            ' 10 and freeqty 2, it is 1050 / 12 = 87.50. Zero or negative amounts or units print
            ' "0", which also avoids dividing by zero.
            If r("NetAmt") > 0 And r("qty") + r("freeqty") > 0 Then
                sNett = bi.Tools.FormatDec(r("NetAmt") / (r("qty") + r("freeqty")), 2)
            Else
                sNett = "0"
            End If

            Dim sAmount As String = bi.FormatDec(r("NetAmt"), 2)
            Dim sRemarks As String = r("remarks").ToString.Trim
            Dim sDrugType As String = r("DrugType").ToString.Trim
            ' The same column objects go into every item row, so a font set here carries over to
            ' later items. That is why both branches assign the fonts on every pass.
            If Len(sRemarks) > 0 Then
                oDocuCol3.Font = New Font("Arial", 8, FontStyle.Underline)
                oDocuCol8.Font = New Font("Arial", 9, FontStyle.Underline)
            Else
                oDocuCol3.Font = New Font("Arial", 8, FontStyle.Regular)
                oDocuCol8.Font = New Font("Arial", 9, FontStyle.Regular)
            End If
            ' A drug type rebuilds the name with its first two characters in brackets, for example
            ' "  ASPIRIN(AB)", and bolds the description. This overrides the underline font chosen
            ' just above, even when remarks exist.
            If Len(sDrugType) > 0 Then
                sItemName = "  " & Left(r("nm").ToString, 23) & "(" & Left(r("DrugType").ToString, 2) & ")"
                oDocuCol3.Font = New Font("Arial", 8, FontStyle.Bold)
            End If

            ' Each item gets a fresh row object, but the cells it holds are the shared column
            ' objects configured above.
            Dim oDocuRow2 As tDocuTbl = bi.GetNew

            With oDocuRow2
                .Cols.Add(oDocuCol1)
                .Cols.Add(oDocuCol2)
                .Cols.Add(oDocuCol3)
                .Cols.Add(oDocuCol4)
                .Cols.Add(oDocuCol5)
                .Cols.Add(oDocuCol6)
                .Cols.Add(oDocuCol7)
                .Cols.Add(oDocuCol8)
                .Cols.Add(oDocuCol9)
                .Cols.Add(oDocuCol10)
                .Cols.Add(oDocuCol11)
                .Cols.Add(oDocuCol12)

            End With
            With oDocuRow2
                .Cols(0).Text = sQty
                .Cols(0).DecPlace = 1
                .Cols(1).Text = sFree
                .Cols(1).DecPlace = 1
                ' Items with remarks have their Description and MRP cells underlined.
                If Len(sRemarks) > 0 Then
                    .Cols(2).Underline = True
                Else
                    .Cols(2).Underline = False
                End If
                .Cols(2).Text = sItemName
                .Cols(3).Text = sBatch
                .Cols(3).SkipAsNumber = True
                .Cols(4).Text = sHSN
                .Cols(4).SkipAsNumber = True
                .Cols(5).Text = sMRP
                .Cols(6).Text = sRate
                .Cols(6).DecPlace = 2
                If Len(sRemarks) > 0 Then
                    .Cols(5).Underline = True
                Else
                    .Cols(5).Underline = False
                End If
                .Cols(7).Text = sDisC2
                .Cols(8).Text = sTDisc
                .Cols(9).Text = sTaxpercent
                .Cols(9).DecPlace = 0
                .Cols(10).Text = sNett
                .Cols(10).DecPlace = 2
                .Cols(11).Text = sAmount
            End With
            ' Each item row is written immediately. The next pass then changes the texts of the
            ' same column objects for the following item.
            bi.ToTable(oDocuRow2, 0)
        Next

        Dim oDocuColT1 As tDocuTbl = bi.GetNew
        Dim oDocuColT2 As tDocuTbl = bi.GetNew
        Dim oDocuColT9 As tDocuTbl = bi.GetNew
        Dim oDocuColT92 As tDocuTbl = bi.GetNew
        Dim oDocuColT11 As tDocuTbl = bi.GetNew
        Dim oDocuColT21 As tDocuTbl = bi.GetNew
        Dim oDocuColT16 As tDocuTbl = bi.GetNew
        Dim oDocuColT22 As tDocuTbl = bi.GetNew
        With oDocuColT1
            .Text = "Tot Items"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With oDocuColT2
            .Text = "Taxable Amt"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With oDocuColT9
            .Text = "Tot ED"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With oDocuColT92
            .Text = "Tot Free"
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With oDocuColT11
            .Text = "Tot GST"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With oDocuColT21
            .Text = ""
            .Width = 90
        End With
        With oDocuColT16
            .Text = "Gross Total"
            .Align = eHoriAlign.Right
            .Width = 160
        End With
        With oDocuColT22
            ' This trade total is replaced with the NetAmt total before the row is submitted.
            .Text = oT.FormatDec(sTotTrade, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        ' The first summary row holds the labels and has left and top borders on all eight cells.
        ' The second row reuses the same column objects with no borders and carries the values.
        Dim oDocuRowSumLabel As tDocuTbl = bi.GetNew
        With oDocuRowSumLabel
            .Cols.Add(oDocuColT1)
            .Cols.Add(oDocuColT2)
            .Cols.Add(oDocuColT9)
            .Cols.Add(oDocuColT92)
            .Cols.Add(oDocuColT11)
            .Cols.Add(oDocuColT21)
            .Cols.Add(oDocuColT16)
            .Cols.Add(oDocuColT22)
        End With

        With oDocuRowSumLabel
            .Cols(0).CellBorder = eCellBorder.LeftTop
            .Cols(1).CellBorder = eCellBorder.LeftTop
            .Cols(2).CellBorder = eCellBorder.LeftTop
            .Cols(3).CellBorder = eCellBorder.LeftTop
            .Cols(4).CellBorder = eCellBorder.LeftTop
            .Cols(5).CellBorder = eCellBorder.LeftTop
            .Cols(6).CellBorder = eCellBorder.LeftTop
            .Cols(7).CellBorder = eCellBorder.LeftTop
        End With
        oDocuColT1.Text = bi.GetCasing("Tot Items", eStrngCase.Proper)
        oDocuColT2.Text = bi.GetCasing("Taxable AMT", eStrngCase.Proper)
        ' Inside the state, tax is labelled as CGST and SGST. For another state, one IGST label is
        ' shown and the SGST cell is blank.
        If sOtherState = False Then
            oDocuColT9.Text = "Tot CGST"
            oDocuColT92.Text = "Tot SGST"
        Else
            oDocuColT9.Text = "Tot IGST"
            oDocuColT92.Text = ""
        End If
        oDocuColT11.Text = "Tot GST"
        oDocuColT16.Text = bi.GetCasing("Gross Total", eStrngCase.Proper)
        oDocuColT22.Text = oT.FormatDec(sTotAmount, 2)
        ' The label row is submitted before the shared columns receive their value texts. Keep
        ' that order when editing these columns.
        bi.ToSummary(oDocuRowSumLabel)

        Dim oDocuRowSumLabel1 As tDocuTbl = bi.GetNew
        With oDocuRowSumLabel1
            .Cols.Add(oDocuColT1)
            .Cols.Add(oDocuColT2)
            .Cols.Add(oDocuColT9)
            .Cols.Add(oDocuColT92)
            .Cols.Add(oDocuColT11)
            .Cols.Add(oDocuColT21)
            .Cols.Add(oDocuColT16)
            .Cols.Add(oDocuColT22)
        End With

        With oDocuRowSumLabel1
            .Cols(0).CellBorder = eCellBorder.None
            .Cols(1).CellBorder = eCellBorder.None
            .Cols(2).CellBorder = eCellBorder.None
            .Cols(3).CellBorder = eCellBorder.None
            .Cols(4).CellBorder = eCellBorder.None
            .Cols(5).CellBorder = eCellBorder.None
            .Cols(6).CellBorder = eCellBorder.None
            .Cols(7).CellBorder = eCellBorder.None
        End With

        oDocuColT1.Text = bi.FormatDec(iItemCount, 0)
        ' The taxable amount is the master's dr_amt, not a sum over itemtran.
        oDocuColT2.Text = bi.FormatDec(sBillAmount, 2)
        ' Inside the state, total tax is split evenly: 180.50 gives 90.25 CGST and 90.25 SGST. For
        ' another state, the whole amount goes to IGST.
        If sOtherState = False Then
            oDocuColT9.Text = bi.FormatDec(sTotTax / 2, 2)
            oDocuColT92.Text = bi.FormatDec(sTotTax / 2, 2)
        Else
            oDocuColT9.Text = bi.FormatDec(sTotTax, 2)
            oDocuColT92.Text = ""
        End If

        oDocuColT11.Text = bi.FormatDec(sTotTax, 2)
        ' The last two cells of the value row hold the Add narration and the add amount, beneath
        ' the Gross Total label and figure.
        oDocuColT16.Text = bi.GetCasing(sAddNarration, eStrngCase.Proper)
        oDocuColT22.Text = bi.FormatDec(sAddAmt, 2)
        bi.ToSummary(oDocuRowSumLabel1)

        Dim oDocuColTB1 As tDocuTbl = bi.GetNew
        Dim oDocuColTB2 As tDocuTbl = bi.GetNew
        Dim oDocuColTB22 As tDocuTbl = bi.GetNew
        Dim oDocuColTB3 As tDocuTbl = bi.GetNew
        Dim oDocuColTB4 As tDocuTbl = bi.GetNew
        Dim oDocuColTB5 As tDocuTbl = bi.GetNew
        Dim oDocuColTB6 As tDocuTbl = bi.GetNew

        With oDocuColTB1
            .Text = "Tot Free"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With oDocuColTB2
            ' Tot Free is the MRP value of free goods (mrpall × freeqty), not a quantity.
            .Text = oDocuColTB2.FormatDec(sTotFree, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With
        With oDocuColTB22
            .Text = "Tot Discount"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With

        With oDocuColTB3
            .Text = oDocuColTB3.FormatDec(Math.Abs(sTotDiscountWithSchemeDetail), 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With
        With oDocuColTB4
            ' The Less narration and amount sit at the right end of this row, in the same position
            ' the Add pair takes in the row above.
            .Text = oDocuColTB4.GetCasing(sLessNarration, eStrngCase.Proper)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 340
        End With
        With oDocuColTB5
            .Text = oDocuColTB5.FormatDec(sLessAmt, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        Dim oDocuRowSumLabel2 As tDocuTbl = bi.GetNew
        With oDocuRowSumLabel2
            .Cols.Add(oDocuColTB1)
            .Cols.Add(oDocuColTB2)
            .Cols.Add(oDocuColTB22)
            .Cols.Add(oDocuColTB3)
            .Cols.Add(oDocuColTB4)
            .Cols.Add(oDocuColTB5)
        End With
        bi.ToSummary(oDocuRowSumLabel2)

        Dim oDocuColAdj1 As tDocuTbl = bi.GetNew
        Dim oDocuColAdj2 As tDocuTbl = bi.GetNew
        Dim oDocuColAdj3 As tDocuTbl = bi.GetNew
        Dim oDocuColAdj4 As tDocuTbl = bi.GetNew
        With oDocuColAdj1
            .Text = "Adjustment"
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 270
        End With
        With oDocuColAdj2
            .Text = oDocuColAdj2.FormatDec(Math.Abs(sTotDiscountWithSchemeDetail), 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 90
        End With
        With oDocuColAdj3
            .Text = oDocuColAdj3.GetCasing(sLessNarration, eStrngCase.Proper)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 340
        End With
        With oDocuColAdj4
            .Text = oDocuColAdj4.FormatDec(sLessAmt, 2)
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        Dim oDocuRowSumLabel3 As tDocuTbl = bi.GetNew
        With oDocuRowSumLabel3
            .Cols.Add(oDocuColAdj1)
            .Cols.Add(oDocuColAdj2)
            .Cols.Add(oDocuColAdj3)
            .Cols.Add(oDocuColAdj4)
        End With

        ' oDocuColTB22 was already used for the "Tot Discount" label in the previous summary row.
        ' Here it is reset to a blank 600-wide cell that carries the remarks or balance text
        ' beside the final amount.
        With oDocuColTB22
            .Text = ""
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 600
        End With
        ' With the balance option on, the remark cell combines the party's NetBalance and the bill
        ' remarks. A zero balance with remarks shows the remarks only, and a non-zero balance with
        ' no remarks shows "Last ledger Balance is" and the amount. Both together are joined with
        ' " :: ", and with neither the cell stays blank.
        If oOPTION1.PrintBalanceOnBill Then
            Dim sLastBillBalance As Decimal = 0
            sLastBillBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)

            If IsDBNull(sLastBillBalance) Then
                'do nothing
            Else
                If sLastBillBalance <> 0 Then
                    sLastBillBalance = oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                Else
                    sLastBillBalance = 0
                End If
            End If

            If sLastBillBalance = 0 And Len(sBillRemarks) > 0 Then
                oDocuColTB22.Text = sBillRemarks
            ElseIf Len(sBillRemarks) = 0 And sLastBillBalance <> 0 Then
                oDocuColTB22.Text = "Last ledger Balance is " & bi.FormatDec(sLastBillBalance, 2).ToString
            ElseIf sLastBillBalance <> 0 And Len(sBillRemarks) > 0 Then
                oDocuColTB22.Text = "Last ledger Balance is " & bi.FormatDec(sLastBillBalance, 2).ToString & " :: " & sBillRemarks
            End If
        Else
            ' With the balance option off, only the bill's own remarks can appear in this cell.
            If Len(sBillRemarks) > 0 Then
                oDocuColTB22.Text = sBillRemarks
            Else
                oDocuColTB22.Text = ""
            End If
        End If

        ' TB4 and TB5 are already part of the previous summary row and are changed after it was
        ' submitted. They now label and show the final bill amount, which is sGrossAmt in bold.
        oDocuColTB4.Width = 100
        oDocuColTB4.Text = "NETT (Round)"
        oDocuColTB5.Text = bi.FormatDec(sGrossAmt, 2)
        oDocuColTB5.Bold = True
        Dim oDocuRowSumLabel5 As tDocuTbl = bi.GetNew
        With oDocuRowSumLabel5
            .Cols.Add(oDocuColTB22)
            .Cols.Add(oDocuColTB4)
            .Cols.Add(oDocuColTB5)
        End With
        bi.ToSummary(oDocuRowSumLabel5)


        Dim oDocuColAmtWord As tDocuTbl = bi.GetNew
        Dim oDocuColSign As tDocuTbl = bi.GetNew
        Dim oDocuColSign2 As tDocuTbl = bi.GetNew
        With oDocuColAmtWord
            ' The amount in words is spelled from the same sGrossAmt printed as "NETT (Round)", so
            ' the two always agree.
            .Text = .NumSpell((Val(sGrossAmt)))
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 445
        End With

        With oDocuColSign
            .Text = "E. & O. E."
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 65
        End With

        With oDocuColSign2
            ' The company signature line is right-aligned and padded with five trailing spaces. It
            ' is the only cell in this row with no explicit width.
            .Text = "For " & HisabSys.BusinessData.Options.Company.Name & Space(5)
            .Font = New Font("Arial", 10, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Right
        End With

        Dim oDocuRowAmtWord As tDocuTbl = bi.GetNew
        With oDocuRowAmtWord
            .Cols.Add(oDocuColAmtWord)
            .Cols.Add(oDocuColSign)
            .Cols.Add(oDocuColSign2)
        End With
        bi.ToSummary(oDocuRowAmtWord)

        Dim oDocuColnote As tDocuTbl
        oDocuColnote = bi.GetNew
        With oDocuColnote
            ' A bill-remarks text in the options overrides the last-payment note. Without it, the
            ' note shows the newest receipt only when its amount is above zero, with the date
            ' printed as dd-MM-yyyy. Otherwise it shows the bare tag.
            If Len(oOPTION1.billRemarks) > 0 Then
                .Text = "[Powered by Soldalix] :: " & oOPTION1.billRemarks
            Else
                If sLastBillAmount > 0 Then
                    .Text = "[Powered by Soldalix] :: " & "Last payment received " & .RsSymbol.ToString & " " & sLastBillAmount.ToString & "  Date : " & sLastBillDate.ToString("dd-MM-yyyy") & " " & sLastBillRemarks
                Else
                    .Text = "[Powered by Soldalix]"
                End If

            End If
            .Font = oFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 700
        End With
        Dim oDocuRownote As tDocuTbl
        oDocuRownote = bi.GetNew
        With oDocuRownote
            .Cols.Add(oDocuColnote)
        End With
        bi.ToSummary(oDocuRownote)
        ' TableStop comes after the last ToSummary call, so summary rows must be added before this
        ' point. Only the bi reference is cleared afterwards, and oT still refers to the table.
        bi.TableStop()
        bi = Nothing
        Return oRes
    End Function

End Class
End Namespace
