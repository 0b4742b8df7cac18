' Builds an A4 GST sale invoice on a WinTable for one journal, using three binding sources and a
' few direct SQL lookups. The master row supplies the invoice number, date, taxable amount and
' remarks. The item-ledger current row supplies the customer details and the choice between IGST
' and CGST/SGST. The transaction row supplies the voucher totals, and only when that row exists do
' the itemtran aggregates and the last-receipt lookup run. Layout follows a fixed order: header
' rows, caption row, one row per item, summary stripes, footer, then TableStop. Many cell objects
' are shared between rows or stripes and have their text changed between ToTable or ToSummary
' calls, so the order of those assignments decides what each row is built from.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports HisabSys.Reports
Imports System.Data.SqlClient
Namespace HisabGST.oReports
Partial Public Class WIN

#Region "DOT MATRIX Reports"


    ''' <summary>
    ''' Builds the A4 sale invoice from the voucher's master, transaction and item rows, plus
    ''' queries on itemtran and journal for journalID. It always returns eRepoStatus.NA, because
    ''' oRet is never reassigned.
    ''' </summary>
    Public Function SaleBill2(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus


        Dim oRet As eRepoStatus = eRepoStatus.NA
        Dim Pg As New HisabSys.Reports.tPgSettings

        ' Automatic page numbers skip page 1 and sit 20 units lower. The preview closes once
        ' printing finishes.
        With Pg
            .SetPaper(tPgSettings.Papers.A4)
            .SetMargins(10, 10, 40, 30)

            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With

        ' Every header row, item row and summary stripe below is added to this one table, and
        ' TableStop closes it at the very end. WaitThermo selects the kind of wait window used
        ' while it is built.
        Dim WinTb As New WinTable(Pg, 0, WinTable.eWaitWindType.WaitThermo)

        With WinTb
            ' SET TABLE VARIABLES
            Dim AmtTaxable As Decimal = 0
            ' Printed only in the title bar, between the Memo No. and Memo Date labels.
            Dim InvoiceNo As String = ""
            Dim AmtInvoiceDate As String = ""
            ' Holds the master row's journal_remarks. It feeds the note cell beside NETT (Round),
            ' either alone or after the ledger balance.
            Dim RcmRemark As String = ""
            ' With no master row, the invoice number, date and remark print empty and the taxable
            ' amount is 0.
            If Not IsNothing(BsMaster) Then
                If BsMaster.Count > 0 Then
                    ' The taxable amount comes from the master row's dr_amt, not from summing the
                    ' item lines.
                    AmtTaxable = BsMaster.Current("dr_amt")
                    InvoiceNo = BsMaster.Current("voucher_id")
                    AmtInvoiceDate = .Tools.DateAny(BsMaster.Current("journal_dt"))

                    RcmRemark = BsMaster.Current("journal_remarks")
                End If
            End If
            Dim IsGSTRcm As Boolean = False
            ' TotGross is the stored voucher total and is printed twice, as the NETT (Round)
            ' figure and in words. TotExtra, TotLess and TotRoundOff each fill one summary value.
            ' All four stay 0 when BsTran is missing or has no rows.
            Dim TotGross As Decimal = 0, TotExtra As Decimal = 0, TotLess As Decimal = 0, TotRoundOff As Decimal = 0
            ' Printed beside the TCS label in the first summary stripe.
            Dim TcsAmt As Decimal = 0
            ' T1 is the party name printed with its route in the header. It comes from the
            ' transaction row, so it is blank when that row is absent.
            Dim T1 As String = ""
            ' Filled from the item-ledger RegNo and printed after the DL label in the customer
            ' block.
            Dim T2 As String = ""
            ' Printed in bold blue beside the company's first address line.
            Dim T11 As String = ""
            Dim AddDesc As String = "Add"
            Dim LessDesc As String = "Less"
            ' Route name from the item-ledger row. It is read only when a transaction row exists;
            ' otherwise the header shows an empty [Route: ].
            Dim CrAcS As String = ""
            Dim AdjDesc As String = "Adjustment"

            ' The customer's GSTN or PAN. Its trimmed length chooses the label printed in the
            ' customer block.
            Dim CrAcGSTN As String = ""
            ' Printed in the last summary row, beside the adjustment description.
            Dim TotAdj As Decimal = 0
            ' ItmCount through ItmTax, except the two discount totals, are filled by one aggregate
            ' query on itemtran. They remain 0 when that query does not run.
            Dim ItmCount As Integer = 0
            Dim ItmMRP As Decimal = 0
            Dim ItmFree As Decimal = 0
            ' TradeDiscount and IDiscount come from two separate SUM queries. TotDisc is their
            ' total and is printed without sign in the Tot Discount cell.
            Dim TradeDiscount As Decimal = 0
            Dim IDiscount As Decimal = 0
            Dim ItmTot As Decimal = 0
            Dim TotDisc As Decimal = 0
            Dim ItmTrade As Decimal = 0
            Dim ItmED As Decimal = 0
            Dim ItmTax As Decimal = 0
            ' Phone and CrAcStateCode are printed unchanged in the contact cell of the header.
            Dim Phone As String = ""
            Dim CrAcStateCode As String = ""

            ' Defaults for the last-payment footer note. CrAcMemonumber holds the dr_amt of the
            ' latest Receive or Journal entry, and the note is printed only when that amount is
            ' above 0.
            Dim CrAcMemoDate As DateTime = Now
            Dim CrAcMemonumber As Decimal = 0
            Dim CrAcremarks As String = ""

            ' BsItemLedger is read without a Nothing or count check, so it must be set and have a
            ' current row. OtherState on that row decides IGST versus CGST/SGST in the summary.
            CrAcGSTN = BsItemLedger.Current("CrAcGSTN").ToString()
            IsGSTRcm = BsItemLedger.Current("OtherState")
            T2 = BsItemLedger.Current("RegNo").ToString()
            Phone = BsItemLedger.Current("Phone").ToString()
            CrAcStateCode = BsItemLedger.Current("CrAcStateCode").ToString()
            '--------------------------
            If Not IsNothing(BsTran) Then
                If BsTran.Count > 0 Then
                    ' Unlike TCSamount below, these columns are assigned without a DBNull check,
                    ' so they must hold values whenever a transaction row exists.
                    TotGross = BsTran.Current("GrossAmt")
                    TotExtra = BsTran.Current("AddAmt")
                    TotLess = BsTran.Current("LessAmt")
                    TotAdj = BsTran.Current("AdjAmt")
                    TotRoundOff = BsTran.Current("RoundOffAmt")
                    T1 = BsTran.Current("T1")
                    T11 = BsTran.Current("T11")
                    ' A null TCS amount prints as 0.00.
                    If IsDBNull(BsTran.Current("TCSamount")) Then
                        TcsAmt = 0
                    Else
                        TcsAmt = BsTran.Current("TCSamount")
                    End If


                    ' This aggregate query returns one row, so the loop sets each total once.
                    ' totFree values free goods at MRP, for example 2 free at MRP 35.00 gives
                    ' 70.00. totMRP uses totqty, and totTrade uses billRate × qty.
                    Dim sqlItmDet As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString
                    ' The reader uses the BussinessOrData connection, and Using disposes it once
                    ' the totals have been copied out.
                    Using Rdr As SqlDataReader = oSQL.Run.Reader(sqlItmDet, eConnString.BussinessOrData)
                        If Rdr.HasRows Then
                            Do While Rdr.Read
                                ' COUNT(ItemID) counts item lines whose ItemID is not null. The
                                ' result prints under Tot Items.
                                ItmCount = Rdr.Item("totCount")
                                ItmMRP = Rdr.Item("totMRP")
                                ' The sum of line NetAmt values. It is printed as the Gross Total
                                ' value in the first summary stripe.
                                ItmTot = Rdr.Item("totAmount")
                                ItmTrade = Rdr.Item("totTrade")
                                ItmED = Rdr.Item("totED")
                                ItmFree = Rdr.Item("totFree")
                                ItmTax = Rdr.Item("totTax")
                            Loop
                        End If
                    End Using
                    ' Item discount per line is percent × (billRate − EDamt) × qty × 0.01, so
                    ' excise is taken out of the base first. For example, 10% on billRate 50,
                    ' EDamt 0, qty 4 gives 20.00.
                    Dim sqlTotDisc As String = "SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString
                    IDiscount = oSQL.Run.getValue(sqlTotDisc)

                    ' Trade discount uses the same base as the item discount. Both sums are added
                    ' into TotDisc, which is printed as an absolute value.
                    Dim sqlTradeDiscount As String = "SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString
                    TradeDiscount = oSQL.Run.getValue(sqlTradeDiscount)

                    ' For example, an item discount of 20.00 and a trade discount of 5.00 give a
                    ' TotDisc of 25.00. A negative sum is printed as a positive value later.
                    TotDisc = IDiscount + TradeDiscount
                    AddDesc = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    LessDesc = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    AdjDesc = BsTran.Current("AdjDescription").ToString.Trim
                    ' The "Add " and "Less " prefixes are joined first, so both strings are at
                    ' least four characters long. These two fallbacks therefore leave the values
                    ' unchanged.
                    AddDesc = IIf(AddDesc.Length > 0, AddDesc, "Add")
                    LessDesc = IIf(LessDesc.Length > 0, LessDesc, "Less")
                    ' An empty adjustment description falls back to the word Adjustment.
                    AdjDesc = IIf(AdjDesc.Length > 0, AdjDesc, "Adjustment")
                    CrAcS = BsItemLedger.Current("RouteName")
                    ' This finds the latest Receive or Journal entry for the customer account,
                    ' newest journal_dt first. If there is none, the memo defaults stay: the
                    ' current time and an amount of 0.
                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    Using dt_CrAcLedger As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If dt_CrAcLedger.Rows.Count > 0 Then
                            ' The date is turned into text and back into a DateTime by implicit
                            ' conversion, which parses using the current culture.
                            CrAcMemoDate = dt_CrAcLedger.Rows(0)("journal_dt").ToString
                            ' Val turns a non-numeric amount into 0, and a 0 amount hides the
                            ' last-payment note below.
                            CrAcMemonumber = Val(dt_CrAcLedger.Rows(0)("dr_amt").ToString)
                            ' Appended to the end of the last-payment footer note.
                            CrAcremarks = dt_CrAcLedger.Rows(0)("journal_remarks").ToString
                        End If
                    End Using
                    End If
                End If
            End If
            '-------------------------------
            Dim oFont As New Font("Arial", 9, FontStyle.Regular)
            ' An 11-point copy of the body font, used only for the title bar.
            Dim oFont2 As Font = .Font2Font(oFont, 11)
            ' BEGIN TABLE STRUCTURE
            ' HEADER TIITLE BAR
            Dim t_HeadBar As tDocuTbl = .GetNew

            With t_HeadBar
                ' ADDCOLS ONLY CAN BE N NUMBER

                ' THEN SET COLUMN CONTENT
                .Text = "Memo No. " & InvoiceNo & "   GST INVOICE    Memo Date : " & AmtInvoiceDate
                .Font = oFont2
                .Color = Color.DarkRed
                .Width = 500
                .Align = eHoriAlign.Right
            End With
            'COLUMN HEADERS
            Dim t_Head1 As tDocuTbl = .GetNew
            Dim t_Head2 As tDocuTbl = .GetNew
            Dim t_Head3 As tDocuTbl = .GetNew
            Dim t_Head4 As tDocuTbl = .GetNew
            Dim t_Head5 As tDocuTbl = .GetNew
            Dim t_Head6 As tDocuTbl = .GetNew
            Dim t_Head7 As tDocuTbl = .GetNew
            Dim t_Head8 As tDocuTbl = .GetNew
            Dim t_Head9 As tDocuTbl = .GetNew
            Dim t_Head11 As tDocuTbl = .GetNew
            Dim t_Head12 As tDocuTbl = .GetNew
            Dim t_Head13 As tDocuTbl = .GetNew
            Dim t_Head14 As tDocuTbl = .GetNew
            Dim t_Head15 As tDocuTbl = .GetNew
            With t_Head1
                .Text = "Qty."
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 45
            End With
            With t_Head2
                .Text = "Fr."
                .Font = oFont
                .Align = eHoriAlign.Center
                .Color = Color.DarkGoldenrod
                .Width = 40
            End With
            With t_Head3
                .Text = "  Description"
                ' The description caption uses 8 points, one smaller than the other captions. The
                ' item loop sets this cell's font again for every line.
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .Color = Color.DarkGoldenrod
                .Width = 200
            End With
            With t_Head4
                .Text = "MFG"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Width = 45
            End With
            With t_Head5
                .Text = "Batch"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Width = 109
            End With
            With t_Head6
                .Text = "Exp"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Width = 40
            End With
            With t_Head7
                .Text = "HSN"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 50
            End With
            With t_Head8
                .Text = "MRP"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 55
            End With
            With t_Head9
                .Text = "Rate"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 55
            End With
            With t_Head11
                .Text = "Dis%"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 40
            End With

            With t_Head12
                .Text = "GST"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 35
            End With

            With t_Head13
                .Text = "Amount"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With

            With t_Head14
                .Text = "Rem"
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Center
                .Width = 5
            End With
            With t_Head15
                .Text = "H1"
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Center
                .Width = 1
            End With
            ' The caption row widths are 45+40+200+45+109+40+50+55+55+40+35+90 = 804. The same
            ' twelve cell objects become the columns of every item row, so these widths also set
            ' the item layout. This row is never queued itself; only its clone is.
            Dim t_SpaceRow As tDocuTbl = .GetNew
            With t_SpaceRow
                .Cols.Add(t_Head1)
                .Cols.Add(t_Head2)
                .Cols.Add(t_Head3)
                .Cols.Add(t_Head4)
                .Cols.Add(t_Head5)
                .Cols.Add(t_Head6)
                .Cols.Add(t_Head7)
                .Cols.Add(t_Head8)
                .Cols.Add(t_Head9)
                .Cols.Add(t_Head11)
                .Cols.Add(t_Head12)
                .Cols.Add(t_Head13)
            End With

            '-----------------------------
            Dim t_SpaceRow1 As tDocuTbl = .GetNew
            Dim t_SpaceRow2 As tDocuTbl = .GetNew
            Dim t_SpaceRow3 As tDocuTbl = .GetNew
            Dim t_SpaceRow4 As tDocuTbl = .GetNew
            Dim t_SpaceRow5 As tDocuTbl = .GetNew
            Dim t_SpaceRow6 As tDocuTbl = .GetNew
            Dim t_SpaceRow7 As tDocuTbl = .GetNew
            Dim t_SpaceRow8 As tDocuTbl = .GetNew
            Dim t_SpaceRow9 As tDocuTbl = .GetNew
            Dim t_SpaceRow10 As tDocuTbl = .GetNew
            Dim t_SpaceRow11 As tDocuTbl = .GetNew
            Dim t_SpaceRow12 As tDocuTbl = .GetNew

            With t_SpaceRow2
                .Text = HisabSys.BusinessData.Options.Company.Name
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Color = Color.Red
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With t_SpaceRow3
                ' Party name and route share one cell. For example, T1 "ABC Stores" with route
                ' "North" prints "ABC Stores [Route: North]".
                .Text = T1 & " [Route: " & CrAcS & "]"
                .Font = New Font("Arial", 10.5, FontStyle.Bold)
                .Color = Color.Green
                .Align = eHoriAlign.Left
                .Width = 180
            End With

            With t_SpaceRow1
                .Cols.Add(t_SpaceRow2)
                .Cols.Add(t_SpaceRow3)
            End With

            With t_SpaceRow5
                .Text = HisabSys.BusinessData.Options.Company.Address1
                .Font = oFont
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With t_SpaceRow6
                .Text = T11
                .Font = New Font("Arial", 9.5, FontStyle.Bold)
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With t_SpaceRow4
                .Cols.Add(t_SpaceRow5)
                .Cols.Add(t_SpaceRow6)
            End With
            With t_SpaceRow7
                .Text = HisabSys.BusinessData.Options.Company.Address2
                .Font = oFont
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With t_SpaceRow8
                ' The customer ID is tested on its trimmed length. 15 characters print as GSTN, 10
                ' as PAN, and any other length prints N/A. The printed value itself is not
                ' trimmed.
                If Len(CrAcGSTN.ToString.Trim) = 15 Then
                    .Text = "GSTN : " & CrAcGSTN & " ::  DL : " & T2
                ElseIf Len(CrAcGSTN.ToString.Trim) = 10 Then
                    .Text = "PAN : " & CrAcGSTN & " ::  DL : " & T2
                Else
                    .Text = "GSTN : N/A ::  DL : " & T2

                End If

                .Font = oFont
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With t_SpaceRow9
                .Cols.Add(t_SpaceRow7)
                .Cols.Add(t_SpaceRow8)

            End With


            With t_SpaceRow10
                ' Prints the company GSTN, then the DL number with the trimmed reg_no joined
                ' directly after it.
                .Text = "GSTN : " & HisabSys.BusinessData.Options.Company.tin & "  DL : " & HisabSys.BusinessData.Options.Company.dl_no & HisabSys.BusinessData.Options.Company.reg_no.Trim
                .Font = oFont
                .Color = Color.Blue
                .Align = eHoriAlign.Left

                .Width = 400
            End With
            With t_SpaceRow11
                .Text = "Contact No- " & Phone & "    State- " & CrAcStateCode
                .Font = oFont
                .Color = Color.Blue
                .Align = eHoriAlign.Left
                .Width = 100
            End With

            With t_SpaceRow12
                .Cols.Add(t_SpaceRow10)
                .Cols.Add(t_SpaceRow11)
            End With
            ' The title, company and customer rows go to the table first and are then registered
            ' with ToRepeat, in the same order as they appear.
            .ToTable(t_HeadBar, 0)
            .ToTable(t_SpaceRow1, 0)
            .ToTable(t_SpaceRow4, 0)
            .ToTable(t_SpaceRow9, 0)
            .ToTable(t_SpaceRow12, 0)
            ' Bold and full borders go on the clone, not on t_SpaceRow, because t_Head1 to
            ' t_Head13 are reused as the cells of every item row.
            Dim t_spaceRowClone As tDocuTbl = .GetClone(t_SpaceRow)
            ' A bold copy of the 9-point body font, applied to every cell of the caption clone.
            Dim oFontBold As Font = .Font2Font(oFont, FontStyle.Bold)
            With t_spaceRowClone
                ' The indexes 0 to 11 match the twelve cells added to t_SpaceRow, so adding or
                ' removing a column there means changing both blocks.
                .Cols.Item(0).Font = oFontBold
                .Cols.Item(1).Font = oFontBold
                .Cols.Item(2).Font = oFontBold
                .Cols.Item(3).Font = oFontBold
                .Cols.Item(4).Font = oFontBold
                .Cols.Item(5).Font = oFontBold
                .Cols.Item(6).Font = oFontBold
                .Cols.Item(7).Font = oFontBold
                .Cols.Item(8).Font = oFontBold
                .Cols.Item(9).Font = oFontBold
                .Cols.Item(10).Font = oFontBold
                .Cols.Item(11).Font = oFontBold

            End With
            With t_spaceRowClone
                .Cols.Item(0).CellBorder = eCellBorder.Grid
                .Cols.Item(1).CellBorder = eCellBorder.Grid
                .Cols.Item(2).CellBorder = eCellBorder.Grid
                .Cols.Item(3).CellBorder = eCellBorder.Grid
                .Cols.Item(4).CellBorder = eCellBorder.Grid
                .Cols.Item(5).CellBorder = eCellBorder.Grid
                .Cols.Item(6).CellBorder = eCellBorder.Grid
                .Cols.Item(7).CellBorder = eCellBorder.Grid
                .Cols.Item(8).CellBorder = eCellBorder.Grid
                .Cols.Item(9).CellBorder = eCellBorder.Grid
                .Cols.Item(10).CellBorder = eCellBorder.Grid
                .Cols.Item(11).CellBorder = eCellBorder.Grid
            End With
            ' The clone is queued after the five header rows, so the captions sit directly above
            ' the first item line.
            .ToTable(t_spaceRowClone, 0)
            .ToRepeat(t_HeadBar)
            .ToRepeat(t_SpaceRow1)
            .ToRepeat(t_SpaceRow4)
            .ToRepeat(t_SpaceRow9)
            .ToRepeat(t_SpaceRow12)
            .ToRepeat(t_spaceRowClone)


            ' This walks every row of the underlying DataTable, not the BindingSource view, so a
            ' filter or sort on BsItemLedger does not change which lines print or their order.
            ' DataSource must be a DataTable.
            For Each row As DataRow In BsItemLedger.DataSource.Rows
                ' Quantity and free quantity print with one decimal place, matching the DecPlace 1
                ' set on their cells below.
                Dim coQty As String = .FormatDec(row.Item("qty"), 1)
                Dim CoFreeQty As String = .FormatDec(row.Item("freeqty"), 1)
                ' Text is cut to fit fixed column widths: name 23 characters, MFG 4, batch 12, HSN
                ' 6.
                Dim CoDescrip As String = "  " & ModuleSystem.Left(row.Item("nm").ToString, 23)

                Dim CoMFG As String

                ' The length check stops Substring from throwing on short values. For example, MFG
                ' "ABCDEF" prints as "ABCD", while "AB" prints unchanged.
                If Len(row.Item("MFG").ToString) > 4 Then
                    CoMFG = row.Item("MFG").ToString.Substring(0, 4)
                Else
                    CoMFG = row.Item("MFG").ToString
                End If

                ' The batch is trimmed before being cut to 12 characters, whereas the name is cut
                ' without trimming.
                Dim CoBatch As String = ModuleSystem.Left(row.Item("mybatch").ToString.Trim, 12)
                Dim CoExpDt As String
                ' An empty expiry skips CDate, which would throw on an empty string. A filled one
                ' prints as two-digit month and two-digit year.
                If row.Item("expdt").ToString <> "" Then
                    ' Any non-empty expdt must be convertible to a date, or CDate throws and the
                    ' report stops.
                    CoExpDt = CDate(row.Item("expdt")).ToString("MM/yy")
                Else
                    CoExpDt = ""
                End If


                Dim CoHSN As String
                ' The test reads the HSN column and the value reads hsn. DataRow lookup by name
                ' ignores case when only one column matches, so both refer to the same column. The
                ' value is trimmed and cut to 6 characters.
                If row.Item("HSN").ToString.Trim = "" Then
                    CoHSN = ""
                Else
                    CoHSN = ModuleSystem.Left(row.Item("hsn").ToString.Trim, 6)
                End If
                Dim CoMRP As String = .FormatDec(row.Item("mrpall"), 2)
                Dim CoTradeRate As String = .FormatDec(row.Item("billrate"), 2)
                ' The printed discount is |trade %| + |item %|, so signs never cancel. For
                ' example, -5 and 2 print as 7.0.
                Dim CoDisc As String = .FormatDec(Math.Abs(row.Item("tradediscpercent")) + Math.Abs(row.Item("idiscPercent")), 1)
                ' The tax rate prints with 0 decimal places, which matches the DecPlace 0 set on
                ' its cell.
                Dim CoTaxRate As String = .FormatDec(row.Item("taxpercent"), 0)
                ' This is the line's NetAmt. Summed over the journal, these values give ItmTot,
                ' the Gross Total in the first summary stripe.
                Dim CoAmt As String = .FormatDec(row.Item("NetAmt"), 2)
                ' A non-empty remark underlines this line's description and MRP cells. The remark
                ' text itself is not printed.
                Dim DescriptRem As String = row.Item("remarks").ToString.Trim
                Dim DrugType As String = row.Item("DrugType").ToString.Trim

                ' These fonts are set on the shared header cells before this row adds them. Both
                ' branches reset t_Head3 and t_Head8, so one row's underline never carries into
                ' the next row.
                If Len(DescriptRem) > 0 Then
                    t_Head3.Font = New Font("Arial", 8, FontStyle.Underline)
                    t_Head8.Font = New Font("Arial", 9, FontStyle.Underline)
                Else
                    t_Head3.Font = New Font("Arial", 8, FontStyle.Regular)

                    t_Head8.Font = New Font("Arial", 9, FontStyle.Regular)

                End If
                ' A drug type appends its first two characters in brackets and makes the
                ' description bold. Bold replaces the underline font chosen above, so a row with
                ' both remarks and a drug type loses the underlined font but keeps the column's
                ' Underline flag.
                If Len(DrugType) > 0 Then
                    ' For example, nm "ABC" with DrugType "XYZ" gives "  ABC(XY)".
                    CoDescrip = "  " & ModuleSystem.Left(row.Item("nm").ToString, 23) & "(" & ModuleSystem.Left(row.Item("DrugType").ToString, 2) & ")"
                    t_Head3.Font = New Font("Arial", 8, FontStyle.Bold)
                End If

                'keep this now add row
                Dim t_nowdata As tDocuTbl = .GetNew
                With t_nowdata
                    .Cols.Add(t_Head1)
                    .Cols.Add(t_Head2)
                    .Cols.Add(t_Head3)
                    .Cols.Add(t_Head4)
                    .Cols.Add(t_Head5)
                    .Cols.Add(t_Head6)
                    .Cols.Add(t_Head7)
                    .Cols.Add(t_Head8)
                    .Cols.Add(t_Head9)
                    .Cols.Add(t_Head11)
                    .Cols.Add(t_Head12)
                    .Cols.Add(t_Head13)

                    ' Cols(0) to Cols(11) follow the add order above: quantity, free, description,
                    ' MFG, batch, expiry, HSN, MRP, rate, discount, GST and amount.
                    With .Cols(0)
                        .Text = coQty
                        .Color = Color.Black
                        .DecPlace = 1
                    End With
                    With .Cols(1)
                        .Text = CoFreeQty
                        .Color = Color.Black
                        .DecPlace = 1
                    End With
                    With .Cols(2)
                        If Len(DescriptRem) > 0 Then
                            ' Underline is set in both branches so it does not carry over from the
                            ' previous item, which shares this cell.
                            .Underline = True
                        Else
                            .Underline = False
                        End If

                        .Text = CoDescrip
                        .Color = Color.Black
                    End With
                    With .Cols(3)
                        .Text = CoMFG
                        .Color = Color.Black
                    End With
                    With .Cols(4)
                        .Text = CoBatch
                        .Color = Color.Black
                        ' The batch is kept as text so numeric-looking batch codes are not
                        ' reformatted as numbers.
                        .SkipAsNumber = True
                    End With
                    With .Cols(5)
                        .Text = CoExpDt
                        .Color = Color.Black
                    End With
                    With .Cols(6)
                        .Text = CoHSN
                        .Color = Color.Black
                        .DecPlace = 0
                    End With
                    With .Cols(7)
                        If Len(DescriptRem) > 0 Then
                            .Underline = True
                        Else
                            .Underline = False
                        End If
                        .Text = CoMRP
                        .Color = Color.Black
                    End With
                    With .Cols(8)
                        .Text = CoTradeRate
                        .Color = Color.Black
                    End With
                    With .Cols(9)
                        .Text = CoDisc
                        .Color = Color.Black
                        ' The discount prints with one decimal place, matching the FormatDec call
                        ' that built CoDisc.
                        .DecPlace = 1
                    End With
                    With .Cols(10)
                        .Text = CoTaxRate
                        .Color = Color.Black
                        .DecPlace = 0
                    End With

                    With .Cols(11)
                        .Text = CoAmt
                        .Color = Color.Black
                    End With
                End With
                .ToTable(t_nowdata, 0)
            Next

            'SUMMARY ROWS
            Dim t_Summary1 = .GetNew
            Dim t_Summary2 = .GetNew
            Dim t_Summary3 = .GetNew
            Dim t_Summary4 = .GetNew
            Dim t_Summary5 = .GetNew
            Dim t_Summary9 = .GetNew
            Dim t_Summary6 = .GetNew
            Dim t_Summary7 = .GetNew
            Dim t_Summary10 = .GetNew
            Dim t_Summary11 = .GetNew

            With t_Summary1
                .Text = "Tot Items"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_Summary2
                .Text = "Taxable Amt"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_Summary3
                .Text = "Tot ED"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_Summary4
                .Text = "Tot Free"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_Summary5
                .Text = "Tot GST"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_Summary9
                .Text = "   TCS"
                .Align = eHoriAlign.Center
                .Bold = True
                .Width = 60
            End With
            With t_Summary10
                ' Printed with two decimals. It shows 0.00 when the column was null or there was
                ' no transaction row.
                .Text = .FormatDec(TcsAmt, 2)
                .Color = Color.Black
                .Bold = True
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With t_Summary6
                .Text = "Gross Total"
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 100
            End With
            With t_Summary7
                ' This value is overwritten with ItmTot before stripe 1 is queued.
                .Text = WinTb.FormatDec(ItmTrade, 2)
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Center
                .Width = 80
            End With
            ' Stripe 1 widths are five 90s, then 60, 90, 100 and 80, for 780 in all. Stripes 11
            ' and 18 have the same total width.
            Dim t_SummaryStripe1 = .GetNew
            With t_SummaryStripe1
                .Cols.Add(t_Summary1)
                .Cols.Add(t_Summary2)
                .Cols.Add(t_Summary3)
                .Cols.Add(t_Summary4)
                .Cols.Add(t_Summary5)
                .Cols.Add(t_Summary9)
                .Cols.Add(t_Summary10)
                .Cols.Add(t_Summary6)
                .Cols.Add(t_Summary7)
            End With
            With t_SummaryStripe1
                ' Stripe 2 holds most of these same cells and sets their borders to None after
                ' this stripe is queued.
                .Cols.Item(0).CellBorder = eCellBorder.Bottom
                .Cols.Item(1).CellBorder = eCellBorder.Bottom
                .Cols.Item(2).CellBorder = eCellBorder.Bottom
                .Cols.Item(3).CellBorder = eCellBorder.Bottom
                .Cols.Item(4).CellBorder = eCellBorder.Bottom
                .Cols.Item(5).CellBorder = eCellBorder.Bottom
                .Cols.Item(6).CellBorder = eCellBorder.Bottom
                .Cols.Item(7).CellBorder = eCellBorder.Bottom
                .Cols.Item(8).CellBorder = eCellBorder.Bottom
            End With
            'FILL DATA
            t_Summary1.Text = .GetCasing("Tot Items", eStrngCase.ProperSentence)
            t_Summary2.Text = .GetCasing("Taxable AMT", eStrngCase.ProperSentence)

            ' Other-state sales have no SGST, so that label is blanked, and its value cell in
            ' stripe 2 is blanked too.
            If IsGSTRcm = False Then
                t_Summary3.Text = "Tot CGST"
                t_Summary4.Text = "Tot SGST"
            Else
                t_Summary3.Text = "Tot IGST"
                t_Summary4.Text = ""
            End If


            t_Summary5.Text = "Tot GST"
            t_Summary6.Text = .GetCasing("Gross Total", eStrngCase.ProperSentence)
            ' This replaces the trade total set earlier, so stripe 1 shows the sum of NetAmt as
            ' Gross Total.
            t_Summary7.Text = WinTb.FormatDec(ItmTot, 2)
            .ToSummary(t_SummaryStripe1)
            'NEXT ROW

            Dim t_SummaryStripe2 = .GetNew
            With t_SummaryStripe2
                .Cols.Add(t_Summary1)
                .Cols.Add(t_Summary2)
                .Cols.Add(t_Summary3)
                .Cols.Add(t_Summary4)
                .Cols.Add(t_Summary5)
                .Cols.Add(t_Summary11)
                .Cols.Add(t_Summary6)
                .Cols.Add(t_Summary7)
            End With

            With t_SummaryStripe2
                .Cols.Item(0).CellBorder = eCellBorder.None
                .Cols.Item(1).CellBorder = eCellBorder.None
                .Cols.Item(2).CellBorder = eCellBorder.None
                .Cols.Item(3).CellBorder = eCellBorder.None
                .Cols.Item(4).CellBorder = eCellBorder.None
                .Cols.Item(5).CellBorder = eCellBorder.None
                .Cols.Item(6).CellBorder = eCellBorder.None
                .Cols.Item(7).CellBorder = eCellBorder.None
            End With
            ' The item count prints with no decimals.
            t_Summary1.Text = .FormatDec(ItmCount, 0)
            t_Summary1.Color = Color.Black

            t_Summary2.Text = .FormatDec(AmtTaxable, 2)
            t_Summary2.Color = Color.Black
            If IsGSTRcm = False Then
                ' Intra-state sales split the tax evenly into CGST and SGST; other-state sales
                ' show the whole amount as IGST and leave SGST blank. For example, ItmTax 180.00
                ' prints CGST 90.00 and SGST 90.00 intra-state, or IGST 180.00 for another state.
                t_Summary3.Text = .FormatDec((ItmTax / 2), 2)
                t_Summary3.Color = Color.Black
                t_Summary4.Text = .FormatDec((ItmTax / 2), 2)
                t_Summary4.Color = Color.Black
            Else
                t_Summary3.Text = .FormatDec((ItmTax), 2)
                t_Summary3.Color = Color.Black
                t_Summary4.Text = ""
                t_Summary4.Color = Color.Black
            End If
            ' Total GST is the full ItmTax in both cases. For example, CGST 90.00 and SGST 90.00
            ' sit beside a Tot GST of 180.00.
            t_Summary5.Text = .FormatDec(ItmTax, 2)
            t_Summary5.Color = Color.Black
            ' Cells 6 and 7 change from the Gross Total label and value to the Add description and
            ' TotExtra for stripe 2. The width grows to 250.
            t_Summary6.Text = .GetCasing(AddDesc, eStrngCase.ProperSentence)
            t_Summary6.Width = 250
            t_Summary6.Color = Color.Red
            t_Summary6.Align = eHoriAlign.Center
            ' TotExtra is the transaction row's AddAmt.
            t_Summary7.Text = .FormatDec(TotExtra, 2)
            t_Summary7.Color = Color.Black
            .ToSummary(t_SummaryStripe2)
            Dim t_SummaryStripe3 = .GetNew
            Dim t_SummaryStripe4 = .GetNew
            Dim t_SummaryStripe7 = .GetNew
            Dim t_SummaryStripe5 = .GetNew
            Dim t_SummaryStripe6 = .GetNew
            Dim t_SummaryStripe8 = .GetNew
            Dim t_SummaryStripe9 = .GetNew
            Dim t_SummaryStripe10 = .GetNew


            ' Stripe 11 holds the Tot Free label and value, the Tot Discount label and value, the
            ' Tot Mrp label, then the Less description and TotLess. Its widths are 90×5 + 250 + 80
            ' = 780.
            With t_SummaryStripe3
                .Text = "Tot Free"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_SummaryStripe4
                ' Free goods valued at MRP, taken from the aggregate query.
                .Text = .FormatDec(ItmFree, 2)
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With t_SummaryStripe5
                .Text = "Tot Discount"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_SummaryStripe6
                ' The total discount prints without sign.
                .Text = .FormatDec(Math.Abs(TotDisc), 2)
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            ' This label has no value cell beside it in stripe 11. ItmMRP is printed in stripe 18.
            With t_SummaryStripe7
                .Text = "Tot Mrp"
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Center
                .Width = 90
            End With
            With t_SummaryStripe8
                .Text = .GetCasing(LessDesc, eStrngCase.ProperSentence)
                .Font = oFont
                .Color = Color.Red
                .Align = eHoriAlign.Center
                .Width = 250
            End With
            With t_SummaryStripe9
                .Text = .FormatDec(TotLess, 2)
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Center
                .Width = 80
            End With

            Dim t_SummaryStripe11 As tDocuTbl = .GetNew
            With t_SummaryStripe11
                .Cols.Add(t_SummaryStripe3)
                .Cols.Add(t_SummaryStripe4)
                .Cols.Add(t_SummaryStripe5)
                .Cols.Add(t_SummaryStripe6)
                .Cols.Add(t_SummaryStripe7)
                .Cols.Add(t_SummaryStripe8)
                .Cols.Add(t_SummaryStripe9)
            End With
            .ToSummary(t_SummaryStripe11)
            Dim t_SummaryStripe12 As tDocuTbl = .GetNew
            Dim t_SummaryStripe13 As tDocuTbl = .GetNew
            Dim t_SummaryStripe15 As tDocuTbl = .GetNew
            Dim t_SummaryStripe14 As tDocuTbl = .GetNew
            Dim t_SummaryStripe16 As tDocuTbl = .GetNew
            ' Stripe 18 widths are 270+90+90+250+80 = 780.
            With t_SummaryStripe12
                .Text = "Adjustment"
                .Font = oFont
                .Color = Color.Green
                .Align = eHoriAlign.Center
                .Width = 270
            End With
            With t_SummaryStripe13
                .Text = .FormatDec(Math.Abs(TotDisc), 2)
                .Font = oFont
                .Color = Color.Red
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With t_SummaryStripe14
                .Text = .FormatDec(ItmMRP, 2)
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With t_SummaryStripe15
                .Text = .GetCasing(LessDesc, eStrngCase.ProperSentence)
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Center
                .Width = 250
            End With
            With t_SummaryStripe16
                .Text = .FormatDec(TotLess, 2)
                .Font = oFont
                .Color = Color.Red
                .Align = eHoriAlign.Center
                .Width = 80
            End With
            Dim t_SummaryStripe18 As tDocuTbl = .GetNew
            With t_SummaryStripe18
                .Cols.Add(t_SummaryStripe12)
                .Cols.Add(t_SummaryStripe13)
                .Cols.Add(t_SummaryStripe14)
                .Cols.Add(t_SummaryStripe15)
                .Cols.Add(t_SummaryStripe16)
            End With
            ' The initial texts of stripes 12 to 16 are replaced here before queuing. The row
            ' prints adjustment, total MRP, round-off label and round-off amount.
            t_SummaryStripe12.Text = .GetCasing(AdjDesc, eStrngCase.ProperSentence)
            t_SummaryStripe13.Text = .FormatDec(TotAdj, 2)
            t_SummaryStripe13.Color = Color.Red
            t_SummaryStripe14.Text = .FormatDec(ItmMRP, 2)
            t_SummaryStripe14.Color = Color.Black
            t_SummaryStripe15.Text = "Round Off"
            t_SummaryStripe15.Color = Color.Orange
            ' The round-off comes from the transaction row's RoundOffAmt.
            t_SummaryStripe16.Text = .FormatDec(TotRoundOff, 2)
            t_SummaryStripe16.Color = Color.Black
            .ToSummary(t_SummaryStripe18)

            ' -------------------------
            With t_SummaryStripe5
                .Text = ""
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 600

            End With
            ' LastBal is reset to 0 before each lookup, so a failed branch never prints a stale
            ' balance.
            Dim LastBal As Decimal
            ' BsMaster.Current is read here without a count check, so a master row is needed
            ' whenever PrintBalanceOnBill is on. The balance is the NetBalance in AccLedgerList
            ' for the customer account.
            If oOPTION1.PrintBalanceOnBill Then
                LastBal = 0
                LastBal = oSQL.Run.getValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                If IsDBNull(LastBal) Then
                Else
                    If LastBal <> 0 Then
                        LastBal = oSQL.Run.getValue("select NetBalance from AccLedgerList where hID = " & BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                    Else
                        LastBal = 0
                    End If
                End If


                ' The note has three cases: remarks only, balance only, or balance plus remarks.
                ' With neither, or with PrintBalanceOnBill off, the cell stays empty.
                If LastBal = 0 And Len(RcmRemark) > 0 Then
                    t_SummaryStripe5.Text = RcmRemark
                ElseIf Len(RcmRemark) = 0 And LastBal <> 0 Then
                    t_SummaryStripe5.Text = "Last ledger Balance is " & .FormatDec(LastBal, 2).ToString
                ElseIf LastBal <> 0 And Len(RcmRemark) > 0 Then
                    t_SummaryStripe5.Text = "Last ledger Balance is " & .FormatDec(LastBal, 2).ToString & " :: " & RcmRemark
                End If
            End If

            ' Stripes 8 and 9 showed the Less description and amount in stripe 11. They are reused
            ' for the net total, and width 250 drops to 100.
            t_SummaryStripe8.Width = 100
            t_SummaryStripe8.Text = "NETT (Round)"
            ' The net figure and the amount in words both come from GrossAmt, not from the item
            ' sums, so they match the stored voucher total.
            t_SummaryStripe9.Text = .FormatDec(TotGross, 2)
            ' The net amount is printed in bold.
            t_SummaryStripe9.Bold = True
            Dim t_SummaryStripe17 As tDocuTbl = .GetNew

            With t_SummaryStripe17
                .Cols.Add(t_SummaryStripe5)
                .Cols.Add(t_SummaryStripe8)
                .Cols.Add(t_SummaryStripe9)
            End With
            .ToSummary(t_SummaryStripe17)


            Dim t_SummaryStripe19 As tDocuTbl = .GetNew
            Dim t_SummaryStripe20 As tDocuTbl = .GetNew
            Dim t_SummaryStripe21 As tDocuTbl = .GetNew
            With t_SummaryStripe19
                ' The amount in words is spelled from the same GrossAmt as the NETT figure.
                .Text = .NumSpell(Val(TotGross))
                .Font = oFont
                .Color = Color.DarkGoldenrod
                .Align = eHoriAlign.Left
                ' Stripe 22 holds the amount in words at 445 wide and E. & O. E. at 65 wide, then
                ' the signing line, which has no width set.
                .Width = 445
            End With
            With t_SummaryStripe20
                .Text = "E. & O. E."
                .Font = oFont
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With
            With t_SummaryStripe21

                ' The company name is followed by five spaces.
                .Text = "For " & HisabSys.BusinessData.Options.Company.Name & Space(5)
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Blue
                .Align = eHoriAlign.Center


            End With
            Dim t_SummaryStripe22 As tDocuTbl = .GetNew
            With t_SummaryStripe22
                .Cols.Add(t_SummaryStripe19)
                .Cols.Add(t_SummaryStripe20)
                .Cols.Add(t_SummaryStripe21)
            End With

            .ToSummary(t_SummaryStripe22)
            Dim t_Remark1 As tDocuTbl = .GetNew
            With t_Remark1
                ' Bill remarks from the options take precedence. The last-payment note appears
                ' only when no remarks are set and the last payment was above zero.
                If Len(oOPTION1.billRemarks) > 0 Then
                    .Text = "[Powered by Hisab] :: " & oOPTION1.billRemarks


                Else
                    If CrAcMemonumber > 0 Then
                        ' The amount uses plain ToString rather than FormatDec, so 1500 prints as
                        ' 1500 with no decimals. The date prints as day-month-year with a
                        ' four-digit year.
                        .Text = "[Powered by Hisab] :: " & "Last payment received " & .RsSymbol.ToString & " " & CrAcMemonumber.ToString & "  Date : " & CrAcMemoDate.ToString("dd-MM-yyyy") & " " & CrAcremarks
                    Else
                        .Text = "[Powered by Hisab]"

                    End If
                End If

                .Font = oFont
                .Color = Color.Red
                .Align = eHoriAlign.Left
                ' The footer is a single 700-wide cell in its own stripe.
                .Width = 700
            End With
            Dim t_Remark2 As tDocuTbl = .GetNew
            With t_Remark2
                .Cols.Add(t_Remark1)
            End With
            ' This stripe is queued last, so the footer follows every summary stripe, and
            ' TableStop then closes the table.
            .ToSummary(t_Remark2)
            .TableStop()
        End With

        Return oRet
    End Function

#End Region

End Class
End Namespace
