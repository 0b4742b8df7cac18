' Builds GST e-invoice export data for one chosen date from the sale-bill, sale-return or
' purchase-return ledger views, and outputs it either as a JSON file through Newtonsoft.Json or as
' rows in an Excel macro workbook through COM interop. Changing the date or the transaction type
' reruns a distinct-voucher query and binds it to the grid. BtnExcel_Click joins the selected
' journal IDs, lets CreateDataFile fill the shared binding source obs with one row per item line,
' and copies its numbered columns into fixed sheet columns. BtnSearch_Click runs its own sale-bill
' query, creates fresh detail objects for every row, fills them through the shared late-bound
' fields, and serializes the list. Both export paths read result columns by the string aliases "1"
' to "70", so the queries and the readers must keep those numbers in step.
Imports HisabSys
Imports System.IO
Imports Newtonsoft.Json

Namespace HisabGST
Public Class FrmCreateJson
    ''' <summary>
    ''' Holds the item-line rows that CreateDataFile binds. BtnExcel_Click walks it by setting
    ''' Position, so Current is the row at that index when its columns are read.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' Bound to the GSTinfo table in CreateDataFile. Only the Stcd of its current row, the first
    ''' row after binding, is read.
    ''' </summary>
    Dim obsGSTinfo As New BindingSource
    ''' <summary>
    ''' Result of the query in BtnSearch_Click. It is replaced on every search and its rows are
    ''' cleared after the JSON file is written.
    ''' </summary>
    Dim myDT As New DataTable
    ''' <summary>
    ''' GSTinfo rows loaded on each search. Row 0 supplies every seller field and the seller state
    ''' prefix, so an empty table throws inside the loop and the outer Catch reports the error.
    ''' </summary>
    Dim CompanyDT As DataTable

    ''' <summary>
    ''' Cleared at the start of each search that returns rows, then given one entry per result row.
    ''' Because each row is one item line, a voucher with three items produces three entries that
    ''' carry the same document number.
    ''' </summary>
    Dim JsonList As New List(Of EinvoiceJson)
    ''' <summary>
    ''' Declared As Object, so the Fill methods set members by late binding and a wrong member name
    ''' fails only at run time. BtnSearch_Click gives each row its own new instances.
    ''' </summary>
    Dim JsonTrandtls As Object = New Trandtls
    Dim JsonDocdtls As Object = New Docdtls
    Dim JsonSellerdtls As Object = New Sellerdtls
    Dim JsonBuyerDtls As Object = New Buyerdtls
    Dim JsonValDtls As Object = New Valdtls
    Dim JsonItemlist As Object = New Itemlist

    ''' <summary>
    ''' Set for every row in BtnSearch_Click before FillValdtls reads it. It is True when the first
    ''' two GSTIN characters of seller and buyer match and False when they differ. For example,
    ''' seller "27A…" and buyer "27B…" give True, which makes FillValdtls take the CGST/SGST branch.
    ''' </summary>
    Dim isInterState As Boolean = True
    ''' <summary>
    ''' Holds the first two characters of the buyer GSTIN (column 8) for the current row.
    ''' </summary>
    Dim BuyerState As String = ""
    ''' <summary>
    ''' Holds the first two characters of the seller GSTIN from GSTinfo row 0. It is recomputed for
    ''' every row, although the value does not change within a search.
    ''' </summary>
    Dim SellerState As String = ""
    ''' <summary>
    ''' Set just before the JSON file is written. Each run overwrites the same fixed file.
    ''' </summary>
    Dim filePath As String = ""

    ''' <summary>
    ''' Exports sale bills for the chosen date as a JSON array. Each query row becomes one
    ''' EinvoiceJson with its own set of detail objects, and every failure is routed to the shared
    ''' error dialog.
    ''' </summary>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles BtnSearch.Click

        Try

            ' Company data is fetched before the invoice query so that the seller fields and the
            ' seller state prefix are ready for every row in the loop.
            CompanyDT = DataMaster.oSQL.openQuery("select * from GSTinfo", -100)

            Dim CommandString As String = ""

            ' Returns one row per sale-bill item line on the chosen date, only for parties whose
            ' GSTIN is exactly 15 characters long. Row_number restarts at 1 for each voucher_id,
            ' which gives item serials 1, 2, 3 within a voucher. Tax columns 47/48 and 62/63 are
            ' halves: a TaxAmt of 44.36 gives 22.18 in each. Column 67 negates LessAmt plus
            ' AdjAmt, so 10 and 2.5 become -12.50. Column 69 is cast to numeric(4,2), so a
            ' round-off of 100 or more in magnitude makes the query fail.
            CommandString = "select 'B2B' as [1], 'No' as [2], '' as [3], 'No' as [4], 'Tax Invoice'  as [5], ItemLedgerForSaleBillPrint.voucher_id as [6], 
FORMAT(ItemLedgerForSaleBillPrint.journal_dt, 'dd/MM/yyyy ') as [7], acclist.GSTN as [8], acclist.accAlias as [9], acclist.nm as [10], 
'WEST BENGAL' as [11],
acclist.identifier as [12], '' as [13], 'WEST BENGAL' as [14], ItemLedgerForSaleBillPrint.PIN as [15], 'WEST BENGAL' as [16],
ItemLedgerForSaleBillPrint.Phone as [17], '' as [18], '' as [19], '' as [20], '' as [21], '' as [22],
'' as [23], '' as [24], '' as [25], '' as [26], '' as [27], '' as [28], '' as [29], '' as [30], '' as [31], 'WEST BENGAL' as [32],
row_number() over(partition by ItemLedgerForSaleBillPrint.voucher_id Order by ItemLedgerForSaleBillPrint.voucher_id) as [33], 
items.nm as [34], 'No' as [35], ItemLedgerForSaleBillPrint.hsn as [36], '' as [37],
cast(round(ItemLedgerForSaleBillPrint.qty,2) as numeric(10,2)) as  [38], cast(round(ItemLedgerForSaleBillPrint.freeqty,2) as numeric(10,2)) as [39], 'UNITS' as [40],
cast(round(ItemLedgerForSaleBillPrint.billRate,2) as numeric(10,2)) as [41],
cast(round(ItemLedgerForSaleBillPrint.gross_amt,2) as numeric(10,2)) as [42],'' as [43], '' as [44], 
cast(round(ItemLedgerForSaleBillPrint.gross_amt,2) as numeric(14,2)) as [45],
ItemLedgerForSaleBillPrint.TaxPercent as [46],
cast(round(ItemLedgerForSaleBillPrint.TaxAmt/2,2) as numeric(10,2)) as [47], 
cast(round(ItemLedgerForSaleBillPrint.TaxAmt/2,2) as numeric(10,2)) as [48],
0.00 as [49], '' as [50], 
cast(round(ItemLedgerForSaleBillPrint.CessPercent,2) as numeric(10,2)) as [51], 
cast(round(ItemLedgerForSaleBillPrint.CessAmt,2) as numeric(10,2)) as [52],
'' as [53], '' as [54], '' as [55], '' as [56],
cast(round(ItemLedgerForSaleBillPrint.NetAmt,2) as numeric(10,2)) as [57], ItemLedgerForSaleBillPrint.mybatch as [58],
ItemLedgerForSaleBillPrint.expdt as [59], 
'' as [60], 
cast(round(Sales.dr_amt,2) as numeric(14,2)) as [61],
cast(round(ItemTranSummary.TaxAmount/2,2) as numeric(10,2)) as [62],
cast(round(ItemTranSummary.TaxAmount/2,2) as numeric(10,2)) as [63],
'' as [64], '' as [65], '' as [66],
cast(round(-1*(ItemLedgerForSaleBillPrint.LessAmt + ItemLedgerForSaleBillPrint.AdjAmt),2) as numeric(10,2)) as [67],
cast(round(Sales.TCSamount,2) as numeric(10,2)) as [68], 
cast(round(ItemLedgerForSaleBillPrint.RoundOffAmt,2) as numeric(4,2)) as [69],
cast(round(Sales.GrossAmt,2) as numeric(14,2)) as [70]
from ItemLedgerForSaleBillPrint
inner join acclist on ItemLedgerForSaleBillPrint.CrAcNm=acclist.nm
inner join items on items.nm=ItemLedgerForSaleBillPrint.nm
inner join journal on journal.hID=ItemLedgerForSaleBillPrint.JournalID
inner join ItemTranSummary on ItemTranSummary.JournalID=ItemLedgerForSaleBillPrint.JournalID
inner join Sales on Sales.voucher_id=ItemLedgerForSaleBillPrint.voucher_id
where ItemLedgerForSaleBillPrint.journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(acclist.GSTN)=15
ORDER BY journal.voucher_no"

            myDT = DataMaster.oSQL.openQuery(CommandString, -100)

            ' A query that returns Nothing ends the handler silently, without a message.
            If myDT Is Nothing Then Return

            ' When no rows match, no file is written and no message is shown.
            If myDT.Rows.Count > 0 Then
                ' Clearing the list first keeps entries from an earlier search out of this file.
                JsonList.Clear()
                For Each dr As DataRow In myDT.Rows
                    ' New instances are created for every row. If the fields were reused, all list
                    ' entries would refer to the same objects and would serialize the values of
                    ' the last row.
                    JsonTrandtls = New Trandtls
                    JsonDocdtls = New Docdtls
                    JsonSellerdtls = New Sellerdtls
                    JsonBuyerDtls = New Buyerdtls
                    JsonValDtls = New Valdtls
                    JsonItemlist = New Itemlist
                    JsonList.Add(New EinvoiceJson With {
                         .Version = "1.1",
                         .TranDtls = JsonTrandtls,
                         .DocDtls = JsonDocdtls,
                         .SellerDtls = JsonSellerdtls,
                         .BuyerDtls = JsonBuyerDtls,
                         .ValDtls = JsonValDtls,
                         .ItemList = JsonItemlist
                     })

                    ' The query admits only GSTINs of length 15, which leaves room for this
                    ' two-character cut.
                    BuyerState = dr("8").ToString.Trim.Substring(0, 2)
                    SellerState = CompanyDT.Rows(0)("Gstin").ToString.Trim.Substring(0, 2)

                    ' Matching prefixes set isInterState to True and differing prefixes set it to
                    ' False. FillValdtls chooses the IGST or the CGST/SGST split from this flag.
                    If SellerState <> BuyerState Then
                        isInterState = False
                    Else
                        isInterState = True
                    End If

                    FillTrandtls()
                    ' Column 7 is formatted as 'dd/MM/yyyy ' with a trailing space. The Trim here
                    ' and in FillDocdtls removes that space, so the date comes out as, for
                    ' example, "05/03/2024".
                    FillDocdtls(dr("6").ToString, dr("7").ToString.Trim)
                    ' The Pin argument is a string passed to an Integer parameter, so an empty or
                    ' non-numeric GSTinfo Pin throws a conversion error that the outer Catch
                    ' reports.
                    FillSellerdtls(CompanyDT.Rows(0)("Gstin").ToString.Trim, CompanyDT.Rows(0)("LglNm").ToString.Trim, CompanyDT.Rows(0)("TrdNm").ToString.Trim, CompanyDT.Rows(0)("Addr1").ToString.Trim, CompanyDT.Rows(0)("Addr2").ToString.Trim, CompanyDT.Rows(0)("Loc").ToString.Trim, CompanyDT.Rows(0)("Pin").ToString.Trim, CompanyDT.Rows(0)("Stcd").ToString.Trim, CompanyDT.Rows(0)("Ph").ToString.Trim, CompanyDT.Rows(0)("Em").ToString.Trim)
                    ' Column 8 (GSTIN) is passed as Gstin, Pos and Stcd, and FillBuyerdtls cuts
                    ' Pos and Stcd to its first two characters. Alias (9) becomes the legal name,
                    ' name (10) the trade name, identifier (12) Addr1, the empty column 13 Addr2,
                    ' the state name (14) Loc, and PIN (15) Pin. An empty PIN fails the Integer
                    ' conversion.
                    FillBuyerdtls(dr("8").ToString, dr("9").ToString, dr("10").ToString, dr("8").ToString, dr("12").ToString, dr("13").ToString, dr("14").ToString, dr("15").ToString, dr("8").ToString, dr("17").ToString)
                    ' Column 62 is passed as both IgstVal and CgstVal, and 63 as SgstVal, so
                    ' FillValdtls can build either split from the same half-tax value. The cess
                    ' arguments are fixed at zero. A NULL column becomes an empty string and fails
                    ' the Decimal conversion.
                    FillValdtls(dr("61").ToString, dr("62").ToString, dr("62").ToString, dr("63").ToString, 0D, 0D, dr("67").ToString, dr("68").ToString, dr("69").ToString, dr("70").ToString)
                    ' Serial, description, HSN, quantities, unit and rate come from the row.
                    ' Columns 38, 39 and 41 are converted to Decimal when the call is made.
                    FillItemlist(dr("33").ToString, dr("34").ToString, dr("35").ToString, dr("36").ToString, dr("38").ToString, dr("39").ToString, dr("40").ToString, dr("41").ToString, dr("42").ToString)
                Next

                ' The whole list is serialized as one indented JSON array, with one object per
                ' item line.
                Dim json As String = JsonConvert.SerializeObject(JsonList, Formatting.Indented)

                ' WriteAllText replaces any existing file. A missing directory throws, and the
                ' outer Catch reports it.
                filePath = "D:\TEST\E-INVOICE_V1_JSON.json"
                File.WriteAllText(filePath, json)

                MessageBox.Show("JSON file created successfully.")

                ' Only the rows are cleared; myDT itself is replaced by the next search.
                myDT.Clear()
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the same three transaction values for every row, whatever the row contains.
    ''' </summary>
    Private Sub FillTrandtls()

        JsonTrandtls.TaxSch = "GST"
        JsonTrandtls.SupTyp = "B2B"
        JsonTrandtls.IgstOnIntra = "N"

    End Sub

    ''' <summary>
    ''' The document type is always "INV" here. The number and date come from columns 6 and 7 of the
    ''' current row.
    ''' </summary>
    Private Sub FillDocdtls(tmpInvNo As String, tmpInvDate As String)

        JsonDocdtls.Typ = "INV"
        JsonDocdtls.No = tmpInvNo.Trim
        JsonDocdtls.Dt = tmpInvDate.Trim

    End Sub

    ''' <summary>
    ''' Copies the company's GSTinfo values onto the current seller object. Pin arrives already
    ''' converted to Integer at the call site.
    ''' </summary>
    Private Sub FillSellerdtls(Gstin As String, LglNm As String, TrdNm As String, Addr1 As String, Addr2 As String, Loc As String, Pin As Integer, Stcd As String, Ph As String, Em As String)

        JsonSellerdtls.Gstin = Gstin
        JsonSellerdtls.LglNm = LglNm
        JsonSellerdtls.TrdNm = TrdNm
        JsonSellerdtls.Addr1 = Addr1
        JsonSellerdtls.Addr2 = Addr2.ToString.Trim
        JsonSellerdtls.Loc = Loc
        JsonSellerdtls.Pin = Pin
        JsonSellerdtls.Stcd = Stcd
        JsonSellerdtls.Ph = Ph
        JsonSellerdtls.Em = Em

    End Sub

    ''' <summary>
    ''' Substring(0, 2) on Pos and Stcd throws for inputs shorter than two characters. Both receive
    ''' the 15-character GSTIN, which leaves room for the cut.
    ''' </summary>
    Private Sub FillBuyerdtls(Gstin As String, LglNm As String, TrdNm As String, Pos As String, Addr1 As String, Addr2 As String, Loc As String, Pin As Integer, Stcd As String, Ph As String)

        JsonBuyerDtls.Gstin = Gstin
        JsonBuyerDtls.LglNm = LglNm
        JsonBuyerDtls.TrdNm = TrdNm
        JsonBuyerDtls.Pos = Pos.Substring(0, 2)
        JsonBuyerDtls.Addr1 = Addr1
        JsonBuyerDtls.Addr2 = Addr2
        JsonBuyerDtls.Loc = Loc
        JsonBuyerDtls.Pin = Pin
        JsonBuyerDtls.Stcd = Stcd.Substring(0, 2)
        JsonBuyerDtls.Ph = Ph

    End Sub

    ''' <summary>
    ''' Fills the invoice value object. The branch on isInterState decides whether the tax total is
    ''' reported as IGST or split into CGST and SGST. With a half-tax of 22.18, isInterState False
    ''' gives IGST 44.36 and zero CGST/SGST, and True gives CGST 22.18, SGST 22.18 and IGST 0.
    ''' </summary>
    Private Sub FillValdtls(AssVal As Decimal, IgstVal As Decimal, CgstVal As Decimal, SgstVal As Decimal, CesVal As Decimal, StCesVal As Decimal, Discount As Decimal, OthChrg As Decimal, RndOffAmt As Decimal, TotInvVal As Decimal)

        JsonValDtls.AssVal = AssVal
        ' False means the seller and buyer GSTIN prefixes differ. The half-tax value is doubled
        ' back to the full amount.
        If isInterState = False Then
            JsonValDtls.IgstVal = IgstVal * 2
            JsonValDtls.CgstVal = 0.0
            JsonValDtls.SgstVal = 0.0
        Else
            JsonValDtls.IgstVal = 0.0
            JsonValDtls.CgstVal = CgstVal
            JsonValDtls.SgstVal = SgstVal
        End If
        JsonValDtls.CesVal = CesVal
        JsonValDtls.StCesVal = StCesVal
        JsonValDtls.Discount = Discount
        JsonValDtls.OthChrg = OthChrg
        JsonValDtls.RndOffAmt = RndOffAmt
        JsonValDtls.TotInvVal = TotInvVal

    End Sub

    ''' <summary>
    ''' Fills the single item object of the current entry. Serial number, description, HSN code,
    ''' quantity, free quantity, unit and unit price are copied from the arguments.
    ''' </summary>
    Private Sub FillItemlist(SlNo As String, PrdDesc As String, IsServc As String, HsnCd As String, Qty As Decimal, FreeQty As Decimal, Unit As String, UnitPrice As Decimal, TotAmt As Decimal)

        JsonItemlist.SlNo = SlNo
        JsonItemlist.PrdDesc = PrdDesc
        JsonItemlist.IsServc = "N"
        JsonItemlist.HsnCd = HsnCd
        JsonItemlist.Qty = Qty
        JsonItemlist.FreeQty = FreeQty
        JsonItemlist.Unit = Unit
        JsonItemlist.UnitPrice = UnitPrice
        JsonItemlist.TotAmt = 246.46
        JsonItemlist.Discount = 00
        JsonItemlist.PreTaxVal = 00
        JsonItemlist.AssAmt = 246.46
        JsonItemlist.GstRt = 18.00
        JsonItemlist.IgstAmt = 0.0
        JsonItemlist.CgstAmt = 22.18
        JsonItemlist.SgstAmt = 22.18
        JsonItemlist.CesRt = 00
        JsonItemlist.CesAmt = 0.0
        JsonItemlist.CesNonAdvlAmt = 0.0
        JsonItemlist.StateCesRt = 00
        JsonItemlist.StateCesAmt = 00
        JsonItemlist.StateCesNonAdvlAmt = 00
        JsonItemlist.OthChrg = 00
        JsonItemlist.TotItemVal = 290.82

    End Sub

    ''' <summary>
    ''' The grid's data source: one row per voucher for the chosen date and type. It is cleared and
    ''' replaced on each reload, and its journalID column is what BtnExcel_Click reads.
    ''' </summary>
    Dim Bills As New DataTable
    ''' <summary>
    ''' Comma-joined journal IDs of the selected grid rows, built in BtnExcel_Click and passed to
    ''' CreateDataFile.
    ''' </summary>
    Dim JournalIdS As String = ""

    ''' <summary>
    ''' Exports the selected vouchers to the third sheet of the macro workbook. The sequence is:
    ''' collect the IDs, query the item lines into obs, write one sheet row per item from row 5,
    ''' save, and always close Excel and release its COM objects, even when the fill fails.
    ''' </summary>
    Private Sub BtnExcel_Click(sender As Object, e As EventArgs) Handles BtnExcel.Click

        ' Stops before any query when the date control has no value.
        If TxtBoxDtFrom.Value = Nothing Then
            MessageBox.Show("Date blank")
            Exit Sub
        End If

        Dim JournalIdList As New List(Of String)

        ' The returned handles are grid row handles, not data-table indexes, so the value is read
        ' through GetRowCellValue.
        Dim selectedRows() As Integer = GridView1.GetSelectedRows()

        For Each rowHandle As Integer In selectedRows
            ' Get the value of the desired column for the selected row
            If rowHandle >= 0 Then
                Dim journalIdValue As Object = GridView1.GetRowCellValue(rowHandle, "journalID")

                ' Add the value to the list
                JournalIdList.Add(CStr(journalIdValue))
            End If
        Next
        ' For example, selected IDs 101 and 105 become "101,105", which CreateDataFile places
        ' inside an IN (...) filter. With no selection the string is empty, and CreateDataFile
        ' drops the ID filter and exports every qualifying voucher for the date.
        JournalIdS = String.Join(",", JournalIdList)

        ' Rebinds obs to the new query result before its Count is checked below.
        CreateDataFile(JournalIdS)

        ' When no item lines are found, nothing is written and no message is shown.
        If obs.Count > 0 Then

            ' The wait window is stopped in the Finally block, so it closes on success and on
            ' failure alike.
            ZENVAREX.WaitWind.Start()

            ' Sheet row 5 is the first data row, which matches the start of the cleared range
            ' A5:BR2000.
            Dim cnt As Integer = 5
            Dim oGST As New DataTable
            ' The default path is replaced by GSTinfo's ExportPath when a GSTinfo row exists.
            ' ExportPath is concatenated directly with the file name, so it must end with a path
            ' separator.
            Dim oFNm As String = "C:\E-INVOICE\JSON_preperation_FormA(version1.01).xlsm"

            oGST = DataMaster.oSQL.openQuery("SELECT * from GSTinfo", -100)

            If oGST.Rows.Count > 0 Then
                oFNm = oGST.Rows(0)("ExportPath").ToString.Trim & "JSON_preperation_FormA(version1.01).xlsm"
            Else
                oFNm = "C:\E-INVOICE\JSON_preperation_FormA(version1.01).xlsm"
            End If

            ' Starts a separate Excel instance through COM interop, so Excel must be installed on
            ' the machine.
            Dim excel As New Microsoft.Office.Interop.Excel.Application
            Dim workBooks As Microsoft.Office.Interop.Excel.Workbook = Nothing
            Dim Sheets As Microsoft.Office.Interop.Excel.Worksheet = Nothing
            Dim fillError As Exception = Nothing
            Try
            ' Worksheets(3) is a 1-based COM index, so this is the third sheet of the workbook.
            workBooks = excel.Workbooks.Open(oFNm)
            Sheets = workBooks.Worksheets(3)

            ' Suppresses Excel prompts during the clear, save and close steps. The Finally block
            ' restores the setting.
            excel.DisplayAlerts = False
            ' Clears the rows of the previous export, but only up to row 2000 and column BR.
            Sheets.Range("A5:BR2000").ClearContents()
            Dim chk As Integer = 0
            ' Moving Position makes obs.Current the row at index chk for the reads below.
            For chk = 0 To (obs.Count - 1)
                obs.Position = chk

                If Not (cnt > 5 + obs.Count) Then
                    ' Each alias number equals the sheet column index: A is 1, AF is 26+6=32, and
                    ' BR is 2×26+18=70. Aliases 3, 13, 18–31, 37, 43, 44, 50, 53–56, 60, 65 and 66
                    ' are not written, so those cells stay blank. A NULL value is written as an
                    ' empty string.
                    Sheets.Range("A" & cnt.ToString).Value = obs.Current("1").ToString.Trim
                    Sheets.Range("B" & cnt.ToString).Value = obs.Current("2").ToString.Trim
                    Sheets.Range("D" & cnt.ToString).Value = obs.Current("4").ToString.Trim
                    Sheets.Range("E" & cnt.ToString).Value = obs.Current("5").ToString.Trim
                    Sheets.Range("F" & cnt.ToString).Value = obs.Current("6").ToString.Trim
                    Sheets.Range("G" & cnt.ToString).Value = obs.Current("7").ToString.Trim
                    Sheets.Range("H" & cnt.ToString).Value = obs.Current("8").ToString.Trim
                    Sheets.Range("I" & cnt.ToString).Value = obs.Current("9").ToString.Trim
                    Sheets.Range("J" & cnt.ToString).Value = obs.Current("10").ToString.Trim
                    Sheets.Range("K" & cnt.ToString).Value = obs.Current("11").ToString.Trim
                    Sheets.Range("L" & cnt.ToString).Value = obs.Current("12").ToString.Trim
                    Sheets.Range("N" & cnt.ToString).Value = obs.Current("14").ToString.Trim
                    Sheets.Range("O" & cnt.ToString).Value = obs.Current("15").ToString.Trim
                    Sheets.Range("P" & cnt.ToString).Value = obs.Current("16").ToString.Trim
                    Sheets.Range("Q" & cnt.ToString).Value = obs.Current("17").ToString.Trim
                    Sheets.Range("AF" & cnt.ToString).Value = obs.Current("32").ToString.Trim
                    Sheets.Range("AG" & cnt.ToString).Value = obs.Current("33").ToString.Trim
                    Sheets.Range("AH" & cnt.ToString).Value = obs.Current("34").ToString.Trim
                    Sheets.Range("AI" & cnt.ToString).Value = obs.Current("35").ToString.Trim
                    Sheets.Range("AJ" & cnt.ToString).Value = obs.Current("36").ToString.Trim
                    Sheets.Range("AL" & cnt.ToString).Value = obs.Current("38").ToString.Trim
                    Sheets.Range("AM" & cnt.ToString).Value = obs.Current("39").ToString.Trim
                    Sheets.Range("AN" & cnt.ToString).Value = obs.Current("40").ToString.Trim
                    Sheets.Range("AO" & cnt.ToString).Value = obs.Current("41").ToString.Trim
                    Sheets.Range("AP" & cnt.ToString).Value = obs.Current("42").ToString.Trim
                    Sheets.Range("AS" & cnt.ToString).Value = obs.Current("45").ToString.Trim
                    Sheets.Range("AT" & cnt.ToString).Value = obs.Current("46").ToString.Trim
                    Sheets.Range("AU" & cnt.ToString).Value = obs.Current("47").ToString.Trim
                    Sheets.Range("AV" & cnt.ToString).Value = obs.Current("48").ToString.Trim
                    Sheets.Range("AW" & cnt.ToString).Value = obs.Current("49").ToString.Trim
                    Sheets.Range("AY" & cnt.ToString).Value = obs.Current("51").ToString.Trim
                    Sheets.Range("AZ" & cnt.ToString).Value = obs.Current("52").ToString.Trim
                    Sheets.Range("BE" & cnt.ToString).Value = obs.Current("57").ToString.Trim
                    Sheets.Range("BF" & cnt.ToString).Value = obs.Current("58").ToString.Trim
                    Sheets.Range("BG" & cnt.ToString).Value = obs.Current("59").ToString.Trim
                    Sheets.Range("BI" & cnt.ToString).Value = obs.Current("61").ToString.Trim
                    Sheets.Range("BJ" & cnt.ToString).Value = obs.Current("62").ToString.Trim
                    Sheets.Range("BK" & cnt.ToString).Value = obs.Current("63").ToString.Trim
                    Sheets.Range("BL" & cnt.ToString).Value = obs.Current("64").ToString.Trim
                    Sheets.Range("BO" & cnt.ToString).Value = obs.Current("67").ToString.Trim
                    Sheets.Range("BP" & cnt.ToString).Value = obs.Current("68").ToString.Trim
                    Sheets.Range("BQ" & cnt.ToString).Value = obs.Current("69").ToString.Trim
                    Sheets.Range("BR" & cnt.ToString).Value = obs.Current("70").ToString.Trim

                    ' Advances to the next sheet row, so item line chk lands on row 5+chk.
                    cnt = cnt + 1
                End If
            Next
            ' Saves the macro workbook in place. Save is reached only when every cell write
            ' succeeded.
            workBooks.Save()
            Catch ex As Exception
                ' The exception is stored instead of shown so that the Finally block closes Excel
                ' and the wait window first. The error is reported only after cleanup.
                fillError = ex
            Finally
            excel.DisplayAlerts = True
            ' Closing with False discards unsaved changes. After a successful Save nothing is
            ' lost; after a failure the partial fill is dropped.
            If workBooks IsNot Nothing Then workBooks.Close(False)
            excel.Quit()
            ' Release the Excel object to prevent memory leaks
            ReleaseObject(Sheets)
            ReleaseObject(workBooks)
            ReleaseObject(excel)

            ZENVAREX.WaitWind.Stop(Nothing)
            End Try
            ' On failure the form stays open, so the user can correct the input and retry.
            If fillError IsNot Nothing Then
                HisabError.clsCommon.ShowError(fillError)
                Exit Sub
            End If

            ' On success the form closes after the message.
            MessageBox.Show("Completed Successfully")
            Me.Focus()
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds the item-line query for the transaction type chosen in CboTransactionType (0 sale
    ''' bills, 1 sale returns, 2 purchase returns) and binds the result to obs. The WHERE clause
    ''' limits rows to the chosen date and 15-character party GSTINs, and to the given journal IDs
    ''' when the list is non-empty. For any other index the query text stays empty.
    ''' </summary>
    Private Sub CreateDataFile(JournalIdS As String)

        Dim CommandString As String = ""
        Dim CommandWhere As String = ""
        Dim CommandSTcd As String = ""

        ' The seller state code is read from the first GSTinfo row and compared in SQL with the
        ' party's state-code prefix.
        obsGSTinfo.DataSource = DataMaster.oSQL.openQuery("select * from GSTinfo", -100)
        If obsGSTinfo.Count > 0 Then
            CommandSTcd = obsGSTinfo.Current("Stcd").ToString.Trim
        Else
            ' Without a GSTinfo row, a fixed code is used for the comparison instead.
            CommandSTcd = "19"
        End If

        ' A non-empty ID list adds the IN filter. The sale-bill filter checks the ledger's
        ' JournalID, and the return filters check ItemTranSummary.JournalID, which the join makes
        ' equal.
        If Len(JournalIdS.ToString.Trim) > 0 Then
            If CboTransactionType.SelectedIndex = 0 Then
                CommandWhere = "ItemLedgerForSaleBillPrint.journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(acclist.GSTN)=15 and ItemLedgerForSaleBillPrint.JournalID in(" & JournalIdS.ToString.Trim & ")"
            ElseIf CboTransactionType.SelectedIndex = 1 Then
                ' Sale returns are further limited to rows with is_memo = 0, which matches the
                ' grid query for the same type.
                CommandWhere = "ItemLedgerForSaleReturnPrint.is_memo = 0 and ItemLedgerForSaleReturnPrint.journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(acclist.GSTN)=15 and ItemTranSummary.JournalID in(" & JournalIdS.ToString.Trim & ")"
            ElseIf CboTransactionType.SelectedIndex = 2 Then
                CommandWhere = "ItemLedgerForPurchaseReturnPrint.journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(acclist.GSTN)=15 and ItemTranSummary.JournalID in(" & JournalIdS.ToString.Trim & ")"
            End If
        Else
            If CboTransactionType.SelectedIndex = 0 Then
                CommandWhere = "ItemLedgerForSaleBillPrint.journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(acclist.GSTN)=15"
            ElseIf CboTransactionType.SelectedIndex = 1 Then
                CommandWhere = "ItemLedgerForSaleReturnPrint.is_memo = 0 and ItemLedgerForSaleReturnPrint.journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(acclist.GSTN)=15"
            ElseIf CboTransactionType.SelectedIndex = 2 Then
                CommandWhere = "ItemLedgerForPurchaseReturnPrint.journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(acclist.GSTN)=15"
            End If
        End If

        If CboTransactionType.SelectedIndex = 0 Then
            ' CommandSTcd is inserted without quotes, so the two-character prefix of CrAcStateCode
            ' is compared as a number. If the prefix matches the seller code, columns 2 and 4 are
            ' 'No', 47/48 and 62/63 carry half the tax, and 49/64 are 0; otherwise 47/48 and 62/63
            ' are 0 and 49/64 carry the full tax. For example, TaxAmt 44.36 gives 22.18/22.18/0 or
            ' 0/0/44.36. The state names take CrAcStateCode upper-cased from its fourth character,
            ' so "12-abc" gives "ABC". Column 67 negates LessAmt only, and 70 subtracts AdjAmt
            ' from Sales.GrossAmt.
            CommandString = "select 'B2B' as [1],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 'No' ELSE 'Yes' END as [2],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 'No' ELSE 'Yes' END as [4],
                            'Tax Invoice'  as [5], ItemLedgerForSaleBillPrint.voucher_id as [6], 
                            FORMAT(ItemLedgerForSaleBillPrint.journal_dt, 'dd/MM/yyyy ') as [7], acclist.GSTN as [8], acclist.accAlias as [9], acclist.nm as [10], 
                            SUBSTRING(UPPER(ItemLedgerForSaleBillPrint.CrAcStateCode),4,LEN(ItemLedgerForSaleBillPrint.CrAcStateCode)) as [11],
                            acclist.identifier as [12], '' as [13], SUBSTRING(UPPER(ItemLedgerForSaleBillPrint.CrAcStateCode),4,LEN(ItemLedgerForSaleBillPrint.CrAcStateCode)) as [14], ItemLedgerForSaleBillPrint.PIN as [15], SUBSTRING(UPPER(ItemLedgerForSaleBillPrint.CrAcStateCode),4,LEN(ItemLedgerForSaleBillPrint.CrAcStateCode)) as [16],
                            ItemLedgerForSaleBillPrint.Phone as [17], '' as [18], '' as [19], '' as [20], '' as [21], '' as [22],
                            '' as [23], '' as [24], '' as [25], '' as [26], '' as [27], '' as [28], '' as [29], '' as [30], '' as [31], SUBSTRING(UPPER(ItemLedgerForSaleBillPrint.CrAcStateCode),4,LEN(ItemLedgerForSaleBillPrint.CrAcStateCode)) as [32],
                            row_number() over(partition by ItemLedgerForSaleBillPrint.voucher_id Order by ItemLedgerForSaleBillPrint.voucher_id) as [33], 
                            items.nm as [34], 'No' as [35], ItemLedgerForSaleBillPrint.hsn as [36], '' as [37],
                            cast(round(ItemLedgerForSaleBillPrint.qty,2) as numeric(10,2)) as  [38], cast(round(ItemLedgerForSaleBillPrint.freeqty,2) as numeric(10,2)) as [39], 'UNITS' as [40],
                            cast(round(ItemLedgerForSaleBillPrint.billRate,2) as numeric(10,2)) as [41],
                            cast(round(ItemLedgerForSaleBillPrint.gross_amt,2) as numeric(10,2)) as [42],'' as [43], '' as [44], 
                            cast(round(ItemLedgerForSaleBillPrint.gross_amt,2) as numeric(14,2)) as [45],
                            ItemLedgerForSaleBillPrint.TaxPercent as [46],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemLedgerForSaleBillPrint.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END AS [47],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemLedgerForSaleBillPrint.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END AS [48],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 0.0 ELSE cast(round(ItemLedgerForSaleBillPrint.TaxAmt,2) as numeric(10,2)) END AS [49], 
                            '' as [50], 
                            cast(round(ItemLedgerForSaleBillPrint.CessPercent,2) as numeric(10,2)) as [51], 
                            cast(round(ItemLedgerForSaleBillPrint.CessAmt,2) as numeric(10,2)) as [52],
                            '' as [53], '' as [54], '' as [55], '' as [56],
                            cast(round(ItemLedgerForSaleBillPrint.NetAmt,2) as numeric(10,2)) as [57], ItemLedgerForSaleBillPrint.mybatch as [58],
                            ItemLedgerForSaleBillPrint.expdt as [59], 
                            '' as [60], 
                            cast(round(Sales.dr_amt,2) as numeric(14,2)) as [61],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemTranSummary.TaxAmount/2,2) as numeric(10,2)) ELSE 0.0 END as [62],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemTranSummary.TaxAmount/2,2) as numeric(10,2)) ELSE 0.0 END as [63],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleBillPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 0.0 ELSE cast(round(ItemTranSummary.TaxAmount,2) as numeric(10,2)) END as [64],
                            '' as [65], '' as [66],
                            cast(round(-1*(ItemLedgerForSaleBillPrint.LessAmt ),2) as numeric(10,2)) as [67],
                            cast(round(Sales.TCSamount,2) as numeric(10,2)) as [68], 
                            cast(round(ItemLedgerForSaleBillPrint.RoundOffAmt,2) as numeric(4,2)) as [69],
                            cast(round(Sales.GrossAmt-ItemLedgerForSaleBillPrint.AdjAmt,2) as numeric(14,2)) as [70]
                            from ItemLedgerForSaleBillPrint
                            inner join acclist on ItemLedgerForSaleBillPrint.CrAcNm=acclist.nm
                            inner join items on items.nm=ItemLedgerForSaleBillPrint.nm
                            inner join journal on journal.hID=ItemLedgerForSaleBillPrint.JournalID
                            inner join (SELECT JournalID, SUM(NetAmt) AS netAmount, SUM(gross_amt) AS GrossAmt, SUM(TaxAmt) AS TaxAmount
                            FROM dbo.ItemLedgerForSaleBillPrint
                            GROUP BY JournalID
                            ) ItemTranSummary on ItemTranSummary.JournalID=ItemLedgerForSaleBillPrint.JournalID
                            inner join Sales on Sales.voucher_id=ItemLedgerForSaleBillPrint.voucher_id
                            where " & CommandWhere & " ORDER BY journal.voucher_no"
        ElseIf CboTransactionType.SelectedIndex = 1 Then
            ' Sale returns are labelled 'Credit Note' and joined to SalesReturn. The tax split
            ' follows the same state-prefix rule as sale bills. Column 11 is a literal state name,
            ' column 68 is an empty string, column 67 negates LessAmt plus AdjAmt, and aliases
            ' 53–56 are not selected.
            CommandString = "select 'B2B' as [1],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 'No' ELSE 'Yes' END as [2],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 'No' ELSE 'Yes' END as [4],
                            'Credit Note'  as [5], ItemLedgerForSaleReturnPrint.voucher_id as [6], 
                            FORMAT(ItemLedgerForSaleReturnPrint.journal_dt, 'dd/MM/yyyy ') as [7], acclist.GSTN as [8], acclist.accAlias as [9], acclist.nm as [10], 
                            'WEST BENGAL' as [11],
                            acclist.identifier as [12], '' as [13], SUBSTRING(UPPER(ItemLedgerForSaleReturnPrint.CrAcStateCode),4,LEN(ItemLedgerForSaleReturnPrint.CrAcStateCode)) as [14], ItemLedgerForSaleReturnPrint.PIN as [15],
                            SUBSTRING(UPPER(ItemLedgerForSaleReturnPrint.CrAcStateCode),4,LEN(ItemLedgerForSaleReturnPrint.CrAcStateCode)) as [16],
                            ItemLedgerForSaleReturnPrint.Phone as [17], '' as [18], '' as [19], '' as [20], '' as [21], '' as [22],
                            '' as [23], '' as [24], '' as [25], '' as [26], '' as [27], '' as [28], '' as [29], '' as [30], '' as [31],
                            SUBSTRING(UPPER(ItemLedgerForSaleReturnPrint.CrAcStateCode),4,LEN(ItemLedgerForSaleReturnPrint.CrAcStateCode)) as [32],
                            row_number() over(partition by ItemLedgerForSaleReturnPrint.voucher_id Order by ItemLedgerForSaleReturnPrint.voucher_id) as [33], 
                            items.nm as [34], 'No' as [35], ItemLedgerForSaleReturnPrint.hsn as [36], '' as [37],
                            cast(round(ItemLedgerForSaleReturnPrint.qty,2) as numeric(10,2)) as  [38], cast(round(ItemLedgerForSaleReturnPrint.freeqty,2) as numeric(10,2)) as [39], 'UNITS' as [40],
                            cast(round(ItemLedgerForSaleReturnPrint.billRate,2) as numeric(10,2)) as [41],
                            cast(round(ItemLedgerForSaleReturnPrint.gross_amt,2) as numeric(10,2)) as [42],'' as [43], '' as [44], 
                            cast(round(ItemLedgerForSaleReturnPrint.gross_amt,2) as numeric(14,2)) as [45],
                            ItemLedgerForSaleReturnPrint.TaxPercent as [46],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemLedgerForSaleReturnPrint.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END AS [47],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemLedgerForSaleReturnPrint.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END AS [48],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 0.0 ELSE cast(round(ItemLedgerForSaleReturnPrint.TaxAmt,2) as numeric(10,2)) END AS [49], 
                            '' as [50], 
                            cast(round(ItemLedgerForSaleReturnPrint.CessPercent,2) as numeric(10,2)) as [51], 
                            cast(round(ItemLedgerForSaleReturnPrint.CessAmt,2) as numeric(10,2)) as [52],
                            cast(round(ItemLedgerForSaleReturnPrint.NetAmt,2) as numeric(10,2)) as [57], ItemLedgerForSaleReturnPrint.mybatch as [58],
                            ItemLedgerForSaleReturnPrint.expdt as [59], 
                            '' as [60], 
                            cast(round(SalesReturn.dr_amt,2) as numeric(14,2)) as [61],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemTranSummary.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END as [62],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemTranSummary.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END as [63],
                            CASE WHEN SUBSTRING((ItemLedgerForSaleReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 0.0 ELSE cast(round(ItemTranSummary.TaxAmt,2) as numeric(10,2)) END as [64],
                            '' as [65], '' as [66],
                            cast(round(-1*(ItemLedgerForSaleReturnPrint.LessAmt + ItemLedgerForSaleReturnPrint.AdjAmt),2) as numeric(10,2)) as [67],
                            '' as [68], 
                            cast(round(ItemLedgerForSaleReturnPrint.RoundOffAmt,2) as numeric(4,2)) as [69],
                            cast(round(SalesReturn.GrossAmt,2) as numeric(14,2)) as [70]
                            from ItemLedgerForSaleReturnPrint
                            inner join acclist on ItemLedgerForSaleReturnPrint.CrAcNm=acclist.nm
                            inner join items on items.nm=ItemLedgerForSaleReturnPrint.nm
                            inner join journal on journal.hID=ItemLedgerForSaleReturnPrint.JournalID
                            inner join (SELECT JournalID, SUM(NetAmt) AS netAmount, SUM(gross_amt) AS GrossAmt, SUM(TaxAmt) AS TaxAmt
                            FROM dbo.ItemLedgerForSaleReturnPrint
                            GROUP BY JournalID
                            ) ItemTranSummary on ItemTranSummary.JournalID=ItemLedgerForSaleReturnPrint.JournalID
                            inner join SalesReturn on SalesReturn.voucher_id=ItemLedgerForSaleReturnPrint.voucher_id
                            where " & CommandWhere & " ORDER BY journal.voucher_no"
        ElseIf CboTransactionType.SelectedIndex = 2 Then

            ' Purchase returns are labelled 'Debit Note' and joined to PurchaseReturn, with the
            ' same column layout, state-prefix tax split and totals rules as the sale-return
            ' query.
            CommandString = "select 'B2B' as [1],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 'No' ELSE 'Yes' END as [2],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 'No' ELSE 'Yes' END as [4],
                            'Debit Note'  as [5], ItemLedgerForPurchaseReturnPrint.voucher_id as [6], 
                            FORMAT(ItemLedgerForPurchaseReturnPrint.journal_dt, 'dd/MM/yyyy ') as [7], acclist.GSTN as [8], acclist.accAlias as [9], acclist.nm as [10], 
                            'WEST BENGAL' as [11],
                            acclist.identifier as [12], '' as [13], SUBSTRING(UPPER(ItemLedgerForPurchaseReturnPrint.CrAcStateCode),4,LEN(ItemLedgerForPurchaseReturnPrint.CrAcStateCode)) as [14], ItemLedgerForPurchaseReturnPrint.PIN as [15],
                            SUBSTRING(UPPER(ItemLedgerForPurchaseReturnPrint.CrAcStateCode),4,LEN(ItemLedgerForPurchaseReturnPrint.CrAcStateCode)) as [16],
                            ItemLedgerForPurchaseReturnPrint.Phone as [17], '' as [18], '' as [19], '' as [20], '' as [21], '' as [22],
                            '' as [23], '' as [24], '' as [25], '' as [26], '' as [27], '' as [28], '' as [29], '' as [30], '' as [31],
                            SUBSTRING(UPPER(ItemLedgerForPurchaseReturnPrint.CrAcStateCode),4,LEN(ItemLedgerForPurchaseReturnPrint.CrAcStateCode)) as [32],
                            row_number() over(partition by ItemLedgerForPurchaseReturnPrint.voucher_id Order by ItemLedgerForPurchaseReturnPrint.voucher_id) as [33], 
                            items.nm as [34], 'No' as [35], ItemLedgerForPurchaseReturnPrint.hsn as [36], '' as [37],
                            cast(round(ItemLedgerForPurchaseReturnPrint.qty,2) as numeric(10,2)) as  [38], cast(round(ItemLedgerForPurchaseReturnPrint.freeqty,2) as numeric(10,2)) as [39], 'UNITS' as [40],
                            cast(round(ItemLedgerForPurchaseReturnPrint.billRate,2) as numeric(10,2)) as [41],
                            cast(round(ItemLedgerForPurchaseReturnPrint.gross_amt,2) as numeric(10,2)) as [42],'' as [43], '' as [44], 
                            cast(round(ItemLedgerForPurchaseReturnPrint.gross_amt,2) as numeric(14,2)) as [45],
                            ItemLedgerForPurchaseReturnPrint.TaxPercent as [46],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemLedgerForPurchaseReturnPrint.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END AS [47],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemLedgerForPurchaseReturnPrint.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END AS [48],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 0.0 ELSE cast(round(ItemLedgerForPurchaseReturnPrint.TaxAmt,2) as numeric(10,2)) END AS [49], 
                            '' as [50], 
                            cast(round(ItemLedgerForPurchaseReturnPrint.CessPercent,2) as numeric(10,2)) as [51], 
                            cast(round(ItemLedgerForPurchaseReturnPrint.CessAmt,2) as numeric(10,2)) as [52],
                            cast(round(ItemLedgerForPurchaseReturnPrint.NetAmt,2) as numeric(10,2)) as [57], ItemLedgerForPurchaseReturnPrint.mybatch as [58],
                            ItemLedgerForPurchaseReturnPrint.expdt as [59], 
                            '' as [60], 
                            cast(round(PurchaseReturn.dr_amt,2) as numeric(14,2)) as [61],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemTranSummary.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END as [62],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN cast(round(ItemTranSummary.TaxAmt/2,2) as numeric(10,2)) ELSE 0.0 END as [63],
                            CASE WHEN SUBSTRING((ItemLedgerForPurchaseReturnPrint.CrAcStateCode),1,2) = " & CommandSTcd & " THEN 0.0 ELSE cast(round(ItemTranSummary.TaxAmt,2) as numeric(10,2)) END as [64],
                            '' as [65], '' as [66],
                            cast(round(-1*(ItemLedgerForPurchaseReturnPrint.LessAmt + ItemLedgerForPurchaseReturnPrint.AdjAmt),2) as numeric(10,2)) as [67],
                            '' as [68], 
                            cast(round(ItemLedgerForPurchaseReturnPrint.RoundOffAmt,2) as numeric(4,2)) as [69],
                            cast(round(PurchaseReturn.GrossAmt,2) as numeric(14,2)) as [70]
                            from ItemLedgerForPurchaseReturnPrint
                            inner join acclist on ItemLedgerForPurchaseReturnPrint.CrAcNm=acclist.nm
                            inner join items on items.nm=ItemLedgerForPurchaseReturnPrint.nm
                            inner join journal on journal.hID=ItemLedgerForPurchaseReturnPrint.JournalID
                            inner join (SELECT JournalID, SUM(NetAmt) AS netAmount, SUM(gross_amt) AS GrossAmt, SUM(TaxAmt) AS TaxAmt
                            FROM dbo.ItemLedgerForPurchaseReturnPrint
                            GROUP BY JournalID
                            ) ItemTranSummary on ItemTranSummary.JournalID=ItemLedgerForPurchaseReturnPrint.JournalID
                            inner join PurchaseReturn on PurchaseReturn.voucher_id=ItemLedgerForPurchaseReturnPrint.voucher_id
                            where " & CommandWhere & " ORDER BY journal.voucher_no"
        End If

        ' Rebinding replaces whatever obs showed before. BtnExcel_Click reads obs.Count right
        ' after this call.
        obs.DataSource = DataMaster.oSQL.openQuery(CommandString, -100)

    End Sub

    ''' <summary>
    ''' Releases one COM reference so the Excel process can exit after Quit. Any exception,
    ''' including one raised for a Nothing argument, is swallowed. GC.Collect runs on every call, so
    ''' releasing three objects forces three collections.
    ''' </summary>
    Private Sub ReleaseObject(obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the default date and selects the first transaction type. Where that changes the
    ''' selection, the SelectedIndexChanged handler runs and loads the grid. Errors in this setup
    ''' are ignored.
    ''' </summary>
    Private Sub FrmCreateJson_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            TxtBoxDtFrom.Value = SystemData.Master.Default_dt
            CboTransactionType.SelectedIndex = 0
        Catch ex As Exception
        End Try
        TxtBoxDtFrom.Focus()
    End Sub

    ''' <summary>
    ''' Reloads the voucher grid for the new date using the current transaction type. It runs the
    ''' same three queries as CboTransactionType_SelectedIndexChanged, so a change to one must be
    ''' made in both.
    ''' </summary>
    Private Sub TxtBoxDtFrom_Validated(sender As Object, e As EventArgs) Handles TxtBoxDtFrom.Validated
        Try
            ' BtnExcel is enabled again only after the grid is bound. If the query throws, the
            ' Catch leaves it disabled until a later reload succeeds.
            BtnExcel.Enabled = False
            ZENVAREX.WaitWind.Start()
            ' Empties the current grid data before the new query result replaces Bills.
            Bills.Clear()
            Dim CommandString As String = ""
            Dim myIndex As Integer = 0
            myIndex = CboTransactionType.SelectedIndex
            Select Case myIndex
                Case 0
                    ' DISTINCT over voucher-level columns gives one grid row per voucher instead
                    ' of one per item line. The journalID column is what BtnExcel_Click collects
                    ' from the selected rows.
                    CommandString = "select distinct journal_dt,voucher_id,GrossTotal as GrossAmt,CrAcNm as nm,journalID from ItemLedgerForSaleBillPrint where journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(CrAcGSTN)=15 ORDER BY journal_dt, voucher_id"
                Case 1
                    CommandString = "select distinct journal_dt,voucher_id,GrossTotal as GrossAmt,CrAcNm as nm,journalID from ItemLedgerForSaleReturnPrint where is_memo = 0 and journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(CrAcGSTN)=15 ORDER BY journal_dt, voucher_id"
                Case 2
                    CommandString = "select distinct journal_dt,voucher_id,GrossTotal as GrossAmt,CrAcNm as nm,journalID from ItemLedgerForPurchaseReturnPrint where journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(CrAcGSTN)=15 ORDER BY journal_dt, voucher_id"
            End Select
            ' Unlike the other queries in this form, this one passes eConnString.BussinessOrData
            ' to choose the connection.
            Bills = DataMaster.oSQL.openQuery(CommandString, eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = Bills
            End With
            ZENVAREX.WaitWind.Stop(Nothing)
            ' The export button is re-enabled only after the grid has been bound with the new
            ' result.
            BtnExcel.Enabled = True
        Catch ex As Exception
            ZENVAREX.WaitWind.Stop(Nothing)
        End Try
        GridControl1.Focus()
    End Sub

    ''' <summary>
    ''' Reloads the voucher grid when the transaction type changes, using the current date, with the
    ''' same queries and the same button and wait-window handling as TxtBoxDtFrom_Validated.
    ''' </summary>
    Private Sub CboTransactionType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboTransactionType.SelectedIndexChanged
        Try
            BtnExcel.Enabled = False
            ZENVAREX.WaitWind.Start()
            Bills.Clear()
            Dim CommandString As String = ""
            Dim myIndex As Integer = 0
            myIndex = CboTransactionType.SelectedIndex
            Select Case myIndex
                Case 0
                    CommandString = "select distinct journal_dt,voucher_id,GrossTotal as GrossAmt,CrAcNm as nm,journalID from ItemLedgerForSaleBillPrint where journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(CrAcGSTN)=15 ORDER BY journal_dt, voucher_id"
                Case 1
                    CommandString = "select distinct journal_dt,voucher_id,GrossTotal as GrossAmt,CrAcNm as nm,journalID from ItemLedgerForSaleReturnPrint where is_memo = 0 and journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(CrAcGSTN)=15 ORDER BY journal_dt, voucher_id"
                Case 2
                    CommandString = "select distinct journal_dt,voucher_id,GrossTotal as GrossAmt,CrAcNm as nm,journalID from ItemLedgerForPurchaseReturnPrint where journal_dt = " & oLIB.Strings.ToSave(TxtBoxDtFrom.Value.ToLongDateString) & " and len(CrAcGSTN)=15 ORDER BY journal_dt, voucher_id"
            End Select
            Bills = DataMaster.oSQL.openQuery(CommandString, eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = Bills
            End With
            ZENVAREX.WaitWind.Stop(Nothing)
            BtnExcel.Enabled = True
        Catch ex As Exception
            ' On failure the wait window is closed and the export button stays disabled.
            ZENVAREX.WaitWind.Stop(Nothing)
        End Try
        GridControl1.Focus()
    End Sub
End Class
End Namespace
