' Reads a JSON list of bill lines into the bill field and shows them in a grid. On Import, the
' lines are grouped by bill number and supplier, and each group is handed to ImportOne as one
' purchase. ImportOne first checks the number, the date, the supplier and duplicates. It then
' works out every line's tax and amounts from the item record and the options, collecting each
' line's parameters before anything is written. It saves the bill head through
' usp_AddPurchaseSale, reads that journal row back for its id and GUID, and then inserts each
' collected line through usp_InsertItemTran. P builds input parameters, and Run calls a procedure
' and shows its refusal message.
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' Import Purchase Bill: reads a supplier's bill in the JSON that FrmCreateJson writes and Transaction Import Model
''' shows (one EinvoiceJson entry per item line), shows its lines, and Import makes each bill of the file a purchase of
''' the open company, through the procedures and rules of the purchase window (frmPurchaseMedicineWholesale, its lines
''' frmPurTranWholesaleGST). The supplier is found by its name or GSTIN, each item by its name, and the GST of each line
''' is the tax of that rate in the tax list; anything the company lacks is told and nothing of that bill is saved.
''' </summary>
Public Class ImportPurchaseBill

    ''' <summary>
    ''' Holds the lines of the last opened file. Open replaces it and Import reads it, so Import
    ''' before any Open finds it empty.
    ''' </summary>
    Private bill As New List(Of EinvoiceJson)

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        Try
            Using dlg As New OpenFileDialog
                dlg.Filter = "Json files (*.json)|*.json|All files (*.*)|*.*"
                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                ' A null result from the deserializer becomes an empty list, so Import then asks
                ' for a file rather than failing.
                bill = If(JsonConvert.DeserializeObject(Of List(Of EinvoiceJson))(IO.File.ReadAllText(dlg.FileName)), New List(Of EinvoiceJson))
                Dim tbl As New DataTable
                ' The columns are added with no type, so they hold text. Each grid row is one file
                ' entry, with the bill's header fields repeated on every line.
                For Each c As String In New String() {"Bill No", "Date", "Supplier", "GSTIN", "Item", "HSN", "Qty", "Free", "Rate", "GST %", "Taxable", "Amount"}
                    tbl.Columns.Add(c)
                Next
                For Each j As EinvoiceJson In bill
                    ' A missing item block becomes an empty one, so the row still shows its bill
                    ' and supplier fields.
                    Dim it As Itemlist = If(j.ItemList, New Itemlist)
                    tbl.Rows.Add(j.DocDtls?.No, j.DocDtls?.Dt, j.SellerDtls?.LglNm, j.SellerDtls?.Gstin, it.PrdDesc, it.HsnCd,
                                 it.Qty, it.FreeQty, it.UnitPrice, it.GstRt, it.AssAmt, it.TotItemVal)
                Next
                lblFile.Text = dlg.FileName
                DataGridView1.DataSource = tbl
            End Using
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Try
            If bill.Count = 0 Then
                MessageBox.Show("Open a bill file first")
                Exit Sub
            End If
            ' The lines of one bill (its number and supplier) make one purchase.
            For Each lines In bill.GroupBy(Function(j) (j.DocDtls?.No & "").Trim & "|" & (j.SellerDtls?.LglNm & "").Trim)
                ImportOne(lines.ToList)
            Next
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ImportOne(lines As List(Of EinvoiceJson))
        ' The first line stands for the bill: its number, date and supplier are used for the whole
        ' group.
        Dim head As EinvoiceJson = lines(0)
        Dim billNo As String = (head.DocDtls?.No & "").Trim
        Dim supplier As String = (head.SellerDtls?.LglNm & "").Trim
        If billNo.Length = 0 Then
            MessageBox.Show("Blank bill no")
            Exit Sub
        End If
        Dim billDt As Date
        ' The date must be exactly two-digit day, two-digit month and four-digit year with
        ' slashes, e.g. 05/04/2024, and must lie within the company's opening and closing dates;
        ' otherwise the bill is skipped.
        If Not Date.TryParseExact((head.DocDtls?.Dt & "").Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, billDt) _
            OrElse billDt < BusinessData.Options.Company.OpeningDt OrElse billDt > BusinessData.Options.Company.ClosingDt Then
            MessageBox.Show("Date beyond date: bill " & billNo & " of " & head.DocDtls?.Dt)
            Exit Sub
        End If

        ' The supplier from the purchase window's vendor list, by name or GSTIN.
        Dim vendors As DataTable = ParamSql.OpenTable("SELECT hID FROM accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27" &
                                                      If(ModuleMain1.oOPTION1.SundryListType, " OR PrimaryLavelID=35", "") & ") AND (nm = @nm OR (GSTN = @gstin AND @gstin <> '')) ORDER BY nm",
                                                      P("@nm", SqlDbType.VarChar, supplier), P("@gstin", SqlDbType.VarChar, (head.SellerDtls?.Gstin & "").Trim))
        ' The SundryListType option adds PrimaryLavelID 35 to the groups searched. A blank GSTIN
        ' matches by name only, because of @gstin <> ''. When several rows match, the first in
        ' name order is used.
        If vendors.Rows.Count = 0 Then
            MessageBox.Show("Supplier not found: " & supplier & " " & head.SellerDtls?.Gstin)
            Exit Sub
        End If
        Dim vendorID As Integer = vendors.Rows(0)("hID")
        ' A purchase journal row with this voucher number from this same supplier means the bill
        ' is already in. The same number from another supplier passes.
        If ParamSql.OpenTable("SELECT hID FROM journal WHERE voucher_id = @vno AND dr_side=1 AND EntryType='Purchase' AND CrAccID = @cr",
                              P("@vno", SqlDbType.VarChar, billNo), P("@cr", SqlDbType.Int, vendorID)).Rows.Count > 0 Then
            MessageBox.Show("Duplicate bill no: " & billNo)
            Exit Sub
        End If

        ' Each line as the line window works it out (Koto): the item, its tax by the rate in the file, the amounts.
        Dim taxes As DataTable = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
        ' With the RestConfig purchase screen every line gets expiry 1 Jan 2099; otherwise the
        ' expiry is today plus DefaultExpiry days.
        Dim expiry As Date = If(ModuleMain1.oOPTION1.PurchaseDetailsScreen = enumPurchaseDetails.RestConfig, New Date(2099, 1, 1), Now.AddDays(ModuleMain1.oOPTION1.DefaultExpiry))
        ' gross sums each line's amount before tax and tax sums the line taxes; both go on the
        ' bill head.
        Dim gross As Decimal = 0, tax As Decimal = 0
        ' Line parameters are gathered first and written only after the head is saved, since each
        ' line needs the journal id. A missing item or tax ends the bill before anything is
        ' written.
        Dim rows As New List(Of List(Of SqlParameter))
        For Each j As EinvoiceJson In lines
            Dim it As Itemlist = If(j.ItemList, New Itemlist)
            ' Items are matched by exact trimmed name; with several of the same name, the first
            ' row returned is used.
            Dim items As DataTable = ParamSql.OpenTable("SELECT hID,ConversionRatio,unitID,taxID FROM ItemsList WHERE nm = @nm", P("@nm", SqlDbType.VarChar, (it.PrdDesc & "").Trim))
            If items.Rows.Count = 0 Then
                MessageBox.Show("Item not found: " & it.PrdDesc)
                Exit Sub
            End If
            Dim item As DataRow = items.Rows(0)
            Dim pct As Decimal = CDec(it.GstRt), taxID As Integer = 0
            ' The line window takes a tax's rate as Val of its name; the item's own tax first where it has that rate.
            For Each t As DataRow In taxes.Rows
                ' A tax counts when Val of its name equals the rate, e.g. a tax named "12%" gives
                ' 12. The first match is kept unless a later match is the item's own tax. With
                ' taxes "12% A" (id 5) and "12% B" (id 9) and item tax 9, taxID ends at 9. If the
                ' item's own tax comes first, it stays.
                If Val(t("nm")) = pct AndAlso (taxID = 0 OrElse t("hID") = item("taxID")) Then taxID = t("hID")
            Next
            If taxID = 0 Then
                MessageBox.Show("No tax of " & pct & "% in the tax list: " & it.PrdDesc)
                Exit Sub
            End If
            Dim qty As Decimal = CDec(it.Qty), free As Decimal = CDec(it.FreeQty), rate As Decimal = CDec(it.UnitPrice), ratio As Decimal = item("ConversionRatio")
            ' The discount is always made negative whatever its sign in the file, so 25 and -25
            ' both give -25 and lower the amounts it is added to.
            Dim totQty As Decimal = qty + free, disc As Decimal = -Math.Abs(CDec(it.Discount))
            If totQty <= 0 OrElse rate <= 0 Then ' the line window's own checks
                MessageBox.Show(If(totQty <= 0, "Blank quantity: ", "Blank Rate: ") & it.PrdDesc)
                Exit Sub
            End If
            ' Example with qty 10, free 2, rate 50, discount 20 and GST 12. With tax on free and
            ' tax after discount: taxable is 12*50-20 = 580, tax 69.60, net 10*50+69.60-20 =
            ' 549.60. With neither option: taxable 500, tax 60, net 540. The net charges only the
            ' paid quantity.
            Dim taxable As Decimal = If(ModuleMain1.oOPTION1.TaxonFreePurchase, totQty, qty) * rate + If(ModuleMain1.oOPTION1.TaxAfterDiscPurchase, disc, 0)
            Dim taxAmt As Decimal = taxable * pct * 0.01D
            Dim netAmt As Decimal = qty * rate + taxAmt + disc
            gross += netAmt - taxAmt : tax += taxAmt
            ' Trade rate and MRP of the item's last purchase, as the line window fills them in; else the rate per sale unit.
            Dim last As DataTable = ParamSql.OpenTable("SELECT TOP 1 tradeRate,mrpall FROM CurrentItemTran WHERE (EntryType='Purchase' OR EntryType IS NULL) AND dr_side=1 AND ItemID = @id ORDER BY hID DESC",
                                                       P("@id", SqlDbType.Int, item("hID")))
            ' Without an earlier purchase of the item, MRP is 0 and the trade rate is the bill
            ' rate per sale unit, e.g. rate 120 with ratio 12 gives 10.
            Dim mrp As Decimal = If(last.Rows.Count > 0, CDec(last.Rows(0)("mrpall")), 0D)
            Dim tradeRate As Decimal = If(last.Rows.Count > 0, CDec(last.Rows(0)("tradeRate")), rate / ratio)
            ' Per-unit rates divide by totQty*ratio, so free units lower the unit cost: net 549.60
            ' over 12 units with ratio 1 gives 45.80. @mrpbeforetax takes GST out of the MRP, e.g.
            ' 112 at 12% gives 100. Batch "." and BinID 78 are fixed for every line.
            rows.Add(New List(Of SqlParameter) From {
                P("@ItemID", SqlDbType.Int, item("hID")), P("@barcodeID", SqlDbType.NVarChar, ""), P("@batch", SqlDbType.NVarChar, "."), P("@mybatch", SqlDbType.VarChar, "."),
                P("@expdt", SqlDbType.Date, expiry.ToLongDateString), P("@qty", SqlDbType.Decimal, qty), P("@freeqty", SqlDbType.Decimal, free),
                P("@totqty", SqlDbType.Decimal, totQty), P("@totSaleQty", SqlDbType.Decimal, totQty * ratio), P("@SaleUnitID", SqlDbType.Int, item("unitID")),
                P("@billqty", SqlDbType.Decimal, totQty), P("@billUnitID", SqlDbType.Int, item("unitID")), P("@billRate", SqlDbType.Decimal, rate),
                P("@TaxRate", SqlDbType.Decimal, netAmt / (totQty * ratio)), P("@prate", SqlDbType.Decimal, (netAmt - taxAmt) / (totQty * ratio)),
                P("@mrpall", SqlDbType.Decimal, mrp), P("@mrpbeforetax", SqlDbType.Decimal, mrp * 100 / (100 + pct)), P("@idiscPercent", SqlDbType.Decimal, 0),
                P("@TradeDiscPercent", SqlDbType.Decimal, 0), P("@SplDiscAmt", SqlDbType.Decimal, disc), P("@TaxID", SqlDbType.Int, taxID),
                P("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscPurchase), P("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreePurchase),
                P("@TaxPercent", SqlDbType.Decimal, pct), P("@TaxAmt", SqlDbType.Decimal, taxAmt), P("@cst_rt", SqlDbType.Decimal, 0),
                P("@gross_amt", SqlDbType.Decimal, netAmt - taxAmt), P("@NCCDPercent", SqlDbType.Decimal, 0), P("@NCCDAmt", SqlDbType.Decimal, 0),
                P("@CessPercent", SqlDbType.Decimal, 0), P("@TradeRate", SqlDbType.Decimal, tradeRate), P("@NetTradeRate", SqlDbType.Decimal, netAmt / (totQty * ratio)),
                P("@NetRate", SqlDbType.Decimal, netAmt / (totQty * ratio)), P("@PrevRate", SqlDbType.Decimal, (netAmt - taxAmt) / (totQty * ratio)),
                P("@TaxableAmt", SqlDbType.Decimal, taxable), P("@NetAmt", SqlDbType.Decimal, netAmt), P("@BinID", SqlDbType.Int, 78), P("@dr_side", SqlDbType.Int, 1),
                P("@create_user", SqlDbType.Int, oLIB.update_by), P("@is_memo", SqlDbType.Bit, 0), P("@CessAmt", SqlDbType.Decimal, 0), P("@remarks", SqlDbType.VarChar, ""),
                P("@referance", SqlDbType.VarChar, GUIDs.GUID), P("@isvalid", SqlDbType.Bit, 1), P("@itemtype", SqlDbType.Int, 2), P("@Excise", SqlDbType.Decimal, 0),
                P("@EDamt", SqlDbType.Decimal, 0), P("@AddlCessRt", SqlDbType.Decimal, 0), P("@AddlCessAmt", SqlDbType.Decimal, 0)})
        Next

        ' The bill as the purchase window saves it, with the totals that its Open Details puts on it.
        Dim roundOff As Decimal = If(ModuleMain1.oOPTION1.pur_round, Math.Round(gross + tax) - (gross + tax), 0D)
        ' roundOff brings gross + tax to a whole number when pur_round is on, e.g. 1234.56 gives
        ' 0.44 and 1234.40 gives -0.40; Math.Round on a Decimal rounds halves to even. The head
        ' puts gross on DrAccID 30 and credits the supplier.
        If Not Run("usp_AddPurchaseSale", P("@journal_dt", SqlDbType.NVarChar, billDt.ToLongDateString), P("@voucher_id", SqlDbType.VarChar, billNo),
                   P("@EntryType", SqlDbType.NVarChar, "Purchase"), P("@journal_remarks", SqlDbType.VarChar, ""), P("@DrAccID", SqlDbType.Int, 30),
                   P("@CrAccID", SqlDbType.Int, vendorID), P("@dr_amt", SqlDbType.Decimal, gross), P("@dr_side", SqlDbType.Int, 1),
                   P("@entryScreen", SqlDbType.Char, "Purchase"), P("@isprinted", SqlDbType.Bit, 0), P("@AddDescription", SqlDbType.Char, ""),
                   P("@LessDescription", SqlDbType.Char, ""), P("@create_user", SqlDbType.Int, oLIB.update_by), P("@AddAmt", SqlDbType.Decimal, 0),
                   P("@LessAmt", SqlDbType.Decimal, 0), P("@RoundOffAmt", SqlDbType.Decimal, roundOff), P("@tax_amt", SqlDbType.Decimal, tax),
                   P("@ID1", SqlDbType.Int, 0), P("@T1", SqlDbType.VarChar, ""), P("@T11", SqlDbType.VarChar, ""), P("@is_memo", SqlDbType.Bit, 0),
                   P("@AdjDescription", SqlDbType.VarChar, ""), P("@AdjAmt", SqlDbType.Decimal, 0), P("@AdjReferance", SqlDbType.VarChar, ""),
                   P("@CessAmt", SqlDbType.Decimal, 0), P("@T2", SqlDbType.VarChar, ""), P("@T3", SqlDbType.VarChar, ""),
                   P("@D2", SqlDbType.Date, SqlTypes.SqlDateTime.Null), P("@N2", SqlDbType.Decimal, 0), P("@ID2", SqlDbType.Int, 0),
                   P("@TCSamount", SqlDbType.Decimal, 0), P("@ID3", SqlDbType.Int, 0), P("@AddlCessAmt", SqlDbType.Decimal, 0)) Then Exit Sub
        ' The head is found again by the same voucher, side, type and supplier as the duplicate
        ' check, which kept such rows out before the save. Rows(0) supplies the id and GUID for
        ' the lines.
        Dim journal As DataRow = ParamSql.OpenTable("SELECT hID,journalGUID FROM journal WHERE voucher_id = @vno AND dr_side=1 AND EntryType='Purchase' AND CrAccID = @cr",
                                                    P("@vno", SqlDbType.VarChar, billNo), P("@cr", SqlDbType.Int, vendorID)).Rows(0)
        For Each r As List(Of SqlParameter) In rows
            ' The journal id and GUID are placed at the front of each line's parameter list.
            r.InsertRange(0, {P("@JournalID", SqlDbType.Int, journal("hID")), P("@journalGUID", SqlDbType.Char, journal("journalGUID").ToString)})
            ' A refused line stops that bill's remaining lines.
            If Not Run("usp_InsertItemTran", r.ToArray) Then Exit Sub
        Next
        ' The total shown is gross + tax + roundOff, the same figures sent with the head.
        MessageBox.Show("Bill " & billNo & " of " & supplier & " imported: " & rows.Count & " lines, " & (gross + tax + roundOff).ToString("0.00"))
    End Sub

    ''' <summary>
    ''' Every parameter of this window is an input built by the framework's MkParam.
    ''' </summary>
    Private Shared Function P(name As String, type As SqlDbType, value As Object) As SqlParameter
        Return oSQL.Paramertic.MkParam(name, type, value, ParameterDirection.Input)
    End Function

    ''' <summary>Runs a procedure as the entry windows do; False, with the procedure's message shown, where it refuses.</summary>
    Private Function Run(proc As String, ParamArray pars() As SqlParameter) As Boolean
        ' The list starts with parameters that are read back after the call: index 0 as the
        ' success flag and index 2 as the message. The given parameters are therefore added after
        ' them.
        Dim prm As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
        prm.AddRange(pars)
        oSQL.Paramertic.RunStored(proc, eConnString.BussinessOrData, prm, -100)
        ' When the flag read back is false, the message is shown and the caller stops at that
        ' step.
        If CType(prm(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
            MessageBox.Show(prm(2).Value.ToString)
            Return False
        End If
        Return True
    End Function

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
