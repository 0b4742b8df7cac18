' Lists sale bills in a date range and, for the bills the user selects, resets the trade discount
' on every item line, recomputes each line's taxable, tax, net and rate figures, and then rebuilds
' each bill's journal totals. The caller sets DateFrom and DateTo before the form loads, and Load
' fills the grid from SalesWithJournalID. btnSaveDetails writes the new TradeDiscPercent for all
' item rows of the selected journals in one update, then calls koto for each item row. koto
' re-reads that row, recalculates it under the oOPTION1 sale settings, saves it through
' usp_UpdateItemTran and calls EditSales. EditSales sums the journal's lines from
' ItemTranGroupByJournalGUID, rounds the bill and saves the header through usp_EditPurchaseSale.
' CButton1 only reports selected journals whose header amount disagrees with their item gross.
Imports DevExpress.XtraEditors.Lookup
Imports HisabGST.HisabError
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils.Drawing

Imports System.Data.SqlClient
Imports HisabSys.DataMaster
Imports HisabSys


Namespace HisabGST
Public Class frmSaleBills
    ''' <summary>
    ''' Start of the date range as text. Load places it quoted into its query, so it must be set
    ''' before the form loads, in a form the database accepts as a date.
    ''' </summary>
    Private _DateFrom As String = ""
    Public Property DateFrom() As String
        Get
            Return _DateFrom
        End Get
        Set(ByVal value As String)
            _DateFrom = value
        End Set
    End Property

    ''' <summary>
    ''' Inclusive end of the range, because the Load query uses BETWEEN.
    ''' </summary>
    Private _DateTo As String = ""
    Public Property DateTo() As String
        Get
            Return _DateTo
        End Get
        Set(ByVal value As String)
            _DateTo = value
        End Set
    End Property

    ''' <summary>
    ''' Grid data source, replaced by the query result on each load.
    ''' </summary>
    Private Bills As New DataTable

    ''' <summary>
    ''' Runs on the form's DE event. Making btnExit the CancelButton lets the Esc key trigger it.
    ''' </summary>
    Private Sub frmSaleBills_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmSaleBills_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Bills.Clear()
            Dim sQ As String = ""
            ' Both bounds pass through SqlText, so a quote in the date text cannot end the
            ' literal. Rows come back ordered by date, then by voucher_no.
            sQ = "select journal_dt,voucher_id,GrossAmt,nm,journalID from SalesWithJournalID where journal_dt between '" & SqlText(_DateFrom.ToString.Trim) & "' And '" & SqlText(_DateTo.ToString.Trim) & "' ORDER BY journal_dt, voucher_no"

            Bills = oSQL.openQuery(sQ, eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = Bills
            End With
            GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal; for example it's
    ''' becomes it''s. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the AutomaticDisc option as a trade discount to every item line of the selected
    ''' bills, recalculates each line and its bill, then closes the form.
    ''' </summary>
    Private Sub btnSaveDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveDetails.Click

        ' Cancel stays disabled for the whole run, which ends by closing the form.
        btnCancel.Enabled = False

        Dim remindQualities As New List(Of String)
        Dim somevalue As Object
        Dim selectedRows() As Integer
        selectedRows = GridView1.GetSelectedRows()

        For Each rowHandle As Integer In selectedRows
            ' Negative handles are group rows in the DevExpress grid and have no journalID cell,
            ' so only data rows are collected.
            If rowHandle < 0 Then Continue For
            somevalue = GridView1.GetRowCellValue(rowHandle, "journalID")
            ' The IDs are later joined unquoted into an IN list, so this relies on journalID being
            ' numeric; for example 12 and 15 give IN(12,15).
            remindQualities.Add(somevalue)
        Next


        Dim sQ As String = ""
        sQ = "select * from ItemTran where JournalID in(" & String.Join(",", remindQualities) & ")"

        Dim myitemTran As DataTable = Nothing

        ' With nothing selected, no query or update runs, myitemTran stays Nothing and the method
        ' goes straight to the success message.
        If remindQualities.Count > 0 Then
            ' This snapshot is read before the update, but only its hID values are used. koto
            ' re-reads each row, so it sees the new percentage.
            myitemTran = oSQL.openQuery("select * from ItemTran where JournalID in(" & String.Join(",", remindQualities) & ")", -100)
            ' Sets the trade discount of every line in the selected bills to the negated
            ' AutomaticDisc option. For example, AutomaticDisc 5 stores -5, which koto turns into
            ' a negative discount amount added to gross.
            oSQL.Run.NonQuery("update ItemTran set TradeDiscPercent = " & (-1 * oOPTION1.AutomaticDisc).ToString & " WHERE JournalID in(" & String.Join(",", remindQualities) & ")", -100)
        End If


        If myitemTran IsNot Nothing Then
            If myitemTran.Rows.Count > 0 Then
                ' One koto call runs per item line, and each call also rebuilds its bill's
                ' journal. A bill with three lines is therefore rebuilt three times, and the last
                ' rebuild reflects all of them.
                For Each row As System.Data.DataRow In myitemTran.Rows
                    koto(row("hID"))
                Next
                myitemTran.Clear()

            End If
        End If

        ' Shown even when koto reported errors for some lines, because koto handles its own
        ' exceptions.
        MessageBox.Show("Completed successfully")
        GC.Collect()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recalculates one ItemTran line identified by hID and writes it back. It reads the current
    ''' row, derives amounts from it and the oOPTION1 sale switches, saves them with
    ''' usp_UpdateItemTran and then refreshes the owning journal through EditSales. Any exception,
    ''' including one from EditSales, is reported by the Catch and stops work on this line only.
    ''' </summary>
    Private Sub koto(hID As Integer)
        Try

            Dim myitemTran = Nothing
            myitemTran = oSQL.openQuery("select * from ItemTran where hID = " & hID.ToString, eConnString.BussinessOrData)

            '-----------------------------------------------------------------------------------------------------
            Dim iQty As Decimal = Decimal.Zero
            Dim iTotQty As Decimal = Decimal.Zero
            Dim TradeDiscPercent As Decimal = Decimal.Zero
            Dim TradeDiscAmt As Decimal = Decimal.Zero
            Dim IDiscPercent As Decimal = Decimal.Zero
            Dim IDiscAmt As Decimal = Decimal.Zero
            Dim iBillRate As Decimal = Decimal.Zero
            Dim iGrossAmount As Decimal = Decimal.Zero
            Dim SplDiscAmt As Decimal = Decimal.Zero
            Dim TotSplDiscAmt As Decimal = Decimal.Zero
            Dim NCCDAmt As Decimal = Decimal.Zero
            Dim cessamt As Decimal = Decimal.Zero
            Dim iTradeRate As Decimal = Decimal.Zero
            Dim TaxPercent As Decimal = Decimal.Zero
            Dim mymrp As Decimal = Decimal.Zero
            Dim myOldMRP As Decimal = Decimal.Zero
            Dim myitemid As Integer = 0
            Dim myratioOldNew As Decimal = Decimal.Zero
            Dim iNetAmt As Decimal = Decimal.Zero
            Dim iTaxableAmt As Decimal = Decimal.Zero

            Dim TaxAmt As Decimal = Decimal.Zero
            Dim NetRate As Decimal = Decimal.Zero
            Dim NetTradeRate As Decimal = Decimal.Zero
            ' If hID matches no row, every amount stays zero. The Rows(0) reads for the parameters
            ' below then throw, and the Catch reports it.
            If myitemTran.Rows.Count > 0 Then

                TradeDiscPercent = myitemTran.Rows(0).Item("TradeDiscPercent")
                IDiscPercent = myitemTran.Rows(0).Item("idiscPercent")

                iQty = CDec(myitemTran.Rows(0).Item("Qty"))
                iTotQty = CDec(myitemTran.Rows(0).Item("TotQty"))
                iBillRate = CDec(myitemTran.Rows(0).Item("BillRate"))
                SplDiscAmt = myitemTran.Rows(0).Item("SplDiscAmt")
                NCCDAmt = CDec(myitemTran.Rows(0).Item("NCCDAmt"))
                cessamt = CDec(myitemTran.Rows(0).Item("CessAmt"))
                TaxPercent = CDec(myitemTran.Rows(0).Item("taxpercent"))
                myOldMRP = CDec(myitemTran.Rows(0).Item("mrpall"))
                myitemid = CDec(myitemTran.Rows(0).Item("ItemID"))
                ' The item's ConversionRatio divides mrpall in the SaleTaxType 1 branches. A zero
                ' ratio there raises a divide-by-zero exception, which the Catch reports.
                myratioOldNew = CDec(oSQL.Run.GetValue("SELECT ConversionRatio FROM ItemsList WHERE hID = " & myitemid.ToString))

                ' Gross uses the sold Qty, not TotQty. For example, Qty 10 at BillRate 100 gives
                ' 1000, and IDiscPercent 2 then gives IDiscAmt 20.
                iGrossAmount = iQty * iBillRate
                IDiscAmt = (IDiscPercent * iGrossAmount) * 0.01
            End If




            ' Discount amounts are signed: a negative percentage yields a negative amount. With
            ' TradeDisAfterIdisSales the percentage applies to gross plus IDiscAmt, otherwise to
            ' gross alone. For example, -5 on a gross of 1000 with no item discount gives -50.
            If oOPTION1.TradeDisAfterIdisSales = True Then
                If TradeDiscPercent < Decimal.Zero Then
                    TradeDiscAmt = (TradeDiscPercent * (iGrossAmount + IDiscAmt)) * 0.01
                Else
                    TradeDiscAmt = (TradeDiscPercent * (iGrossAmount + IDiscAmt)) * 0.01
                End If

            Else

                If TradeDiscPercent > Decimal.Zero Then
                    TradeDiscAmt = (TradeDiscPercent * iGrossAmount) * 0.01
                Else
                    TradeDiscAmt = (TradeDiscPercent * iGrossAmount) * 0.01
                End If

            End If

            ' Sum of the signed discounts, later added into the net amount; for example 0 + -50 +
            ' 0 = -50.
            TotSplDiscAmt = IDiscAmt + TradeDiscAmt + SplDiscAmt

            ' SaleTaxType 0 taxes the bill-rate value and type 1 taxes the old MRP scaled by
            ' ConversionRatio. Any other value leaves the taxable amount and the tax at zero.
            If oOPTION1.SaleTaxType = 0 Then
                'mrp before tax sales-------------------------------------------------------------------------------------------------------------------
                If oOPTION1.TaxAfterDiscSales Then
                    ' TaxonFreeSales taxes TotQty, which includes free quantity, instead of Qty.
                    ' iTradeRate is still zero here because it is assigned only after the net
                    ' amount, so it adds nothing. For example, Qty 10, BillRate 100, discounts -50
                    ' and NCCD 0 give a taxable amount of 950.
                    If oOPTION1.TaxonFreeSales Then
                        iTaxableAmt = ((iTotQty * iBillRate) + (IDiscAmt + TradeDiscAmt + SplDiscAmt) + NCCDAmt) + iTradeRate
                    Else
                        iTaxableAmt = ((iQty * iBillRate) + (IDiscAmt + TradeDiscAmt + SplDiscAmt) + NCCDAmt) + iTradeRate
                    End If
                Else
                    ' Without TaxAfterDiscSales the discounts are left out, so the taxable amount
                    ' is the full rate value plus NCCD, for example 1000.
                    If oOPTION1.TaxonFreeSales Then
                        iTaxableAmt = ((iTotQty * iBillRate) + NCCDAmt) + iTradeRate
                    Else
                        iTaxableAmt = ((iQty * iBillRate) + NCCDAmt) + iTradeRate
                    End If
                End If

                ' For example, a taxable amount of 950 at TaxPercent 12 gives TaxAmt 114.
                TaxAmt = (iTaxableAmt * TaxPercent) * 0.01

            ElseIf oOPTION1.SaleTaxType = 1 Then
                'mrp after tax sales-------------------------------------------------------------------------------------------------------------------

                If oOPTION1.TaxAfterDiscSales Then
                    ' When mrpall is zero or less, the taxable amount stays zero, and so does this
                    ' line's tax.
                    If myOldMRP > Decimal.Zero Then
                        If oOPTION1.TaxonFreeSales Then
                            ' The old MRP is divided by ConversionRatio before it is multiplied by
                            ' quantity. For example, mrpall 120, ratio 1, Qty 10 and discounts -50
                            ' give 1150.
                            iTaxableAmt = (((myOldMRP / myratioOldNew) * iTotQty) + (IDiscAmt + TradeDiscAmt + SplDiscAmt) + NCCDAmt) + iTradeRate
                        Else
                            iTaxableAmt = (((myOldMRP / myratioOldNew) * iQty) + (IDiscAmt + TradeDiscAmt + SplDiscAmt) + NCCDAmt) + iTradeRate
                        End If

                    End If

                Else

                    ' In this branch discounts and NCCD are not added, so the taxable amount is
                    ' the MRP-based value alone.
                    If myOldMRP > Decimal.Zero Then
                        If oOPTION1.TaxonFreeSales Then
                            iTaxableAmt = ((myOldMRP / myratioOldNew) * iTotQty)
                        Else
                            iTaxableAmt = ((myOldMRP / myratioOldNew) * iQty)
                        End If
                    End If

                End If

                TaxAmt = (iTaxableAmt * TaxPercent) * 0.01
            End If

            ' Net adds gross, tax, the signed discounts and NCCD. Continuing the type 0 example,
            ' 1000 + 114 - 50 + 0 = 1064. For type 1 the gross term is still bill-rate based.
            iNetAmt = iGrossAmount + TaxAmt + TotSplDiscAmt + NCCDAmt


            '----------------------------------------------------------
            'NetSaleRate----------------------------------------------
            '-------------------------------------------------------

            If iNetAmt > Decimal.Zero And iTotQty > Decimal.Zero Then
                ' A net of zero or less, or no total quantity, gives NetRate 0, which also avoids
                ' dividing by zero. For example, 1064 / TotQty 12 is about 88.67.
                NetRate = iNetAmt / iTotQty 'total sale value / total sale qty
            Else
                NetRate = Decimal.Zero
            End If


            '----------------------------------------------------------
            'Rate After Tax Before Discount - PrevRate----------------
            '-------------------------------------------------------
            If oOPTION1.SaleTaxType = 0 Then 'MRP Before Tax
                ' For type 0 the trade value takes tax and cess back out of net; for example 1064
                ' - 114 - 0 = 950.
                iTradeRate = iNetAmt - TaxAmt - cessamt ' total sale value - total tax amt - total cess amount 
            ElseIf oOPTION1.SaleTaxType = 1 Then 'MRP After Tax
                ' For type 1 the whole net, tax included, is the trade value.
                iTradeRate = iNetAmt
            End If

            ' Per-unit trade rate over TotQty; for example 950 / 12 is about 79.17. If neither
            ' condition holds, it stays zero.
            If oOPTION1.SaleTaxType = 0 And iTradeRate > Decimal.Zero And iTotQty > Decimal.Zero Then
                NetTradeRate = iTradeRate / iTotQty ' '//total sale value / total sale qty
            ElseIf oOPTION1.SaleTaxType = 1 And iNetAmt > Decimal.Zero And iTotQty > Decimal.Zero Then
                NetTradeRate = iNetAmt / iTotQty '//total sale value / total sale qty
            End If

            '===========================sales 

            Dim ilist As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection()
            ' Most parameters echo the stored row. Only the computed figures replace it: qty,
            ' totqty, TaxAmt, gross_amt and TaxableAmt (both iTaxableAmt), NetAmt, NetRate, and
            ' NetTradeRate, which also feeds TaxRate and PrevRate. TradeRate takes the row's
            ' BillRate.
            Dim hIDX As SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, myitemTran.Rows(0)("hID"), ParameterDirection.Input)
            Dim journalGUID As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, myitemTran.Rows(0)("journalGUID"), ParameterDirection.Input)
            Dim ItemID As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, myitemTran.Rows(0)("ItemID"), ParameterDirection.Input)
            ' barcodeID and remarks are sent empty, whatever the row held.
            Dim barcodeID As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim batch As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, myitemTran.Rows(0)("batch"), ParameterDirection.Input)

            Dim mybatch As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, myitemTran.Rows(0)("mybatch"), ParameterDirection.Input)

            Dim expdt As Object

            ' A blank expiry date is sent as SQL NULL. Otherwise the stored date is passed as its
            ' long-date text, which drops any time part.
            If myitemTran.Rows(0)("expdt").ToString.Trim = "" Then
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, myitemTran.Rows(0)("expdt").ToLongDateString, ParameterDirection.Input)
            End If

            Dim qty As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, iQty, ParameterDirection.Input) ' sale qty
            Dim freeqty As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, myitemTran.Rows(0)("freeqty"), ParameterDirection.Input)
            Dim totqty As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, iTotQty, ParameterDirection.Input) ' total sale qty (including free)
            Dim totSaleQty As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, myitemTran.Rows(0)("totSaleQty"), ParameterDirection.Input)
            Dim SaleUnitID As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, myitemTran.Rows(0)("SaleUnitID"), ParameterDirection.Input)
            Dim billqty As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, myitemTran.Rows(0)("billqty"), ParameterDirection.Input)
            Dim billUnitID As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, myitemTran.Rows(0)("billUnitID"), ParameterDirection.Input)
            Dim billRate As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, myitemTran.Rows(0)("billRate"), ParameterDirection.Input) ' sale bill rate per piece
            Dim TaxRate As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, NetTradeRate, ParameterDirection.Input)
            Dim prate As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, myitemTran.Rows(0)("prate"), ParameterDirection.Input)
            Dim mrpall As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, myitemTran.Rows(0)("mrpall"), ParameterDirection.Input)
            Dim mrpbeforetax As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, myitemTran.Rows(0)("mrpbeforetax"), ParameterDirection.Input)
            Dim idiscPercentX As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, myitemTran.Rows(0)("idiscPercent"), ParameterDirection.Input)
            Dim TradeDiscPercentX As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, myitemTran.Rows(0)("TradeDiscPercent"), ParameterDirection.Input)
            Dim SplDiscAmtX As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, myitemTran.Rows(0)("SplDiscAmt"), ParameterDirection.Input)
            Dim TaxID As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, myitemTran.Rows(0)("TaxID"), ParameterDirection.Input)
            Dim TaxAfterDisc As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, myitemTran.Rows(0)("TaxAfterDisc"), ParameterDirection.Input)
            Dim TaxonFree As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, myitemTran.Rows(0)("TaxonFree"), ParameterDirection.Input)
            Dim TaxPercentX As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, myitemTran.Rows(0)("TaxPercent"), ParameterDirection.Input)
            Dim TaxAmtX As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, TaxAmt, ParameterDirection.Input)
            Dim cst_rt As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, myitemTran.Rows(0)("cst_rt"), ParameterDirection.Input)
            Dim gross_amt As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, iTaxableAmt, ParameterDirection.Input)
            Dim NCCDPercent As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, myitemTran.Rows(0)("NCCDPercent"), ParameterDirection.Input)
            Dim NCCDAmtX As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, myitemTran.Rows(0)("NCCDAmt"), ParameterDirection.Input)
            Dim CessPercent As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, myitemTran.Rows(0)("CessPercent"), ParameterDirection.Input)
            Dim TradeRate As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, iBillRate, ParameterDirection.Input) ' sale bill rate per piece
            Dim NetTradeRateX As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, NetTradeRate, ParameterDirection.Input) 'iTradeRate
            Dim NetRateX As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, NetRate, ParameterDirection.Input)
            Dim PrevRate As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, NetTradeRate, ParameterDirection.Input)
            Dim TaxableAmtX As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, iTaxableAmt, ParameterDirection.Input)
            Dim NetAmt As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, iNetAmt, ParameterDirection.Input)
            Dim BinID As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, myitemTran.Rows(0)("BinID"), ParameterDirection.Input)
            Dim dr_side As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, myitemTran.Rows(0)("dr_side"), ParameterDirection.Input)
            ' The editing user comes from oLIB.update_by, not from the row.
            Dim edit_user As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim is_memo As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, myitemTran.Rows(0)("is_memo"), ParameterDirection.Input)
            Dim CessAmtX As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, myitemTran.Rows(0)("CessAmt"), ParameterDirection.Input)
            Dim remarks As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim referance As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myitemTran.Rows(0)("referance"), ParameterDirection.Input)
            ' isvalid is always sent as 1 and itemtype as 2.
            Dim isvalid As SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim itemtype As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim Excise As SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, myitemTran.Rows(0)("Excise"), ParameterDirection.Input)
            Dim EDamt As SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, myitemTran.Rows(0)("EDamt"), ParameterDirection.Input)
            Dim AddlCessRt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, myitemTran.Rows(0)("AddlCessRt"), ParameterDirection.Input)
            Dim AddlCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, myitemTran.Rows(0)("AddlCessAmt"), ParameterDirection.Input)



            ilist.Add(hIDX)
            ilist.Add(journalGUID)
            ilist.Add(ItemID)
            ilist.Add(barcodeID)
            ilist.Add(batch)
            ilist.Add(mybatch)
            ilist.Add(expdt)
            ilist.Add(qty)
            ilist.Add(freeqty)
            ilist.Add(totqty)
            ilist.Add(totSaleQty)
            ilist.Add(SaleUnitID)
            ilist.Add(billqty)
            ilist.Add(billUnitID)
            ilist.Add(billRate)
            ilist.Add(TaxRate)
            ilist.Add(prate)
            ilist.Add(mrpall)
            ilist.Add(mrpbeforetax)
            ilist.Add(idiscPercentX)
            ilist.Add(TradeDiscPercentX)
            ilist.Add(SplDiscAmtX)
            ilist.Add(TaxID)
            ilist.Add(TaxAfterDisc)
            ilist.Add(TaxonFree)
            ilist.Add(TaxPercentX)
            ilist.Add(TaxAmtX)
            ilist.Add(cst_rt)
            ilist.Add(gross_amt)
            ilist.Add(NCCDPercent)
            ilist.Add(NCCDAmtX)
            ilist.Add(CessPercent)
            ilist.Add(TradeRate)
            ilist.Add(NetTradeRateX)
            ilist.Add(NetRateX)
            ilist.Add(PrevRate)
            ilist.Add(TaxableAmtX)
            ilist.Add(NetAmt)
            ilist.Add(BinID)
            ilist.Add(dr_side)
            ilist.Add(edit_user)
            ilist.Add(is_memo)
            ilist.Add(CessAmtX)
            ilist.Add(remarks)
            ilist.Add(referance)
            ilist.Add(isvalid)
            ilist.Add(itemtype)
            ilist.Add(Excise)
            ilist.Add(EDamt)
            ilist.Add(AddlCessRt)
            ilist.Add(AddlCessAmt)

            ' The item line is saved first. EditSales then reads the journal's totals afresh for
            ' this line's journalGUID.
            oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, ilist)
            EditSales(myitemTran.Rows(0)("journalGUID"))
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds one bill's journal header from its item totals. It reads the aggregate row, the
    ''' journal row and the journalDetails row for the GUID, computes a rounded bill amount and
    ''' saves through usp_EditPurchaseSale. It has no Try of its own: when called from koto, a
    ''' missing row in any of the three results throws on Rows(0), and koto's Catch reports it.
    ''' </summary>
    Private Sub EditSales(myjournalGUID As String)

        Dim myitemtranGroupbyjournalGUID As DataTable = Nothing
        Dim myjournal As DataTable = Nothing
        Dim myjournalDetails As DataTable = Nothing

        ' Each of the three lookups embeds the GUID as a quoted literal escaped by SqlText.
        myitemtranGroupbyjournalGUID = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = '" & SqlText(myjournalGUID) & "'", -100)
        myjournal = oSQL.openQuery("SELECT * FROM journal WHERE journalGUID = '" & SqlText(myjournalGUID) & "'", -100)
        myjournalDetails = oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = '" & SqlText(myjournalGUID) & "'", -100)


        Dim myBillAmt As Decimal = Decimal.Zero
        Dim myNewbillAmt As Decimal = Decimal.Zero


        ' Null totals count as zero, so a bill with no cess gives cess 0 instead of an exception
        ' from CDec.
        Dim gross As Decimal = CDec(IIf(IsDBNull(myitemtranGroupbyjournalGUID.Rows(0)("TotGross")), 0, myitemtranGroupbyjournalGUID.Rows(0)("TotGross")))
        Dim tax As Decimal = CDec(IIf(IsDBNull(myitemtranGroupbyjournalGUID.Rows(0)("TotTax")), 0, myitemtranGroupbyjournalGUID.Rows(0)("TotTax")))
        Dim cess As Decimal = CDec(IIf(IsDBNull(myitemtranGroupbyjournalGUID.Rows(0)("TotCess")), 0, myitemtranGroupbyjournalGUID.Rows(0)("TotCess")))

        ' AddAmt and LessAmt are both added as stored, so LessAmt lowers the bill only if it is
        ' stored negative. For example, 950 + 114.40 + 0 + 0 + 0 = 1064.40.
        myBillAmt = CDec(gross + tax + cess + myjournalDetails.Rows(0)("AddAmt") + myjournalDetails.Rows(0)("LessAmt"))
        ' Math.Round on a Decimal rounds to the nearest whole number with ties to even. So 1064.40
        ' becomes 1064, 1064.50 also becomes 1064, and 1065.50 becomes 1066.
        myNewbillAmt = Math.Round(myBillAmt)
        Dim myrounfOffAmount As Decimal = Decimal.Zero
        ' The signed round-off adjustment; for example 1064 - 1064.40 = -0.40.
        myrounfOffAmount = myNewbillAmt - myBillAmt

        Dim myfinaltotDrAmount As Decimal = Decimal.Zero
        myfinaltotDrAmount = CDec(gross + tax + cess + myjournalDetails.Rows(0)("AddAmt") + myjournalDetails.Rows(0)("LessAmt") + myrounfOffAmount)

        ' Header values are copied from the existing journal and journalDetails rows, except
        ' dr_amt, RoundOffAmt, tax_amt, CessAmt and edit_user, which come from the totals above or
        ' the current user.
        Dim ilist As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection()

        ' journal_dt is passed as long-date text, which drops any time of day.
        Dim journal_dt As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, myjournal.Rows(0)("journal_dt").ToLongDateString, ParameterDirection.Input)
        Dim voucher_id As SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, myjournal.Rows(0)("voucher_id"), ParameterDirection.Input)
        Dim EntryType As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, myjournal.Rows(0)("EntryType"), ParameterDirection.Input)
        Dim journal_remarks As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, myjournal.Rows(0)("journal_remarks"), ParameterDirection.Input)
        Dim DrAccID As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, myjournal.Rows(0)("DrAccID"), ParameterDirection.Input)
        Dim CrAccID As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, myjournal.Rows(0)("CrAccID"), ParameterDirection.Input)
        ' dr_amt takes the item gross total alone, not the rounded bill amount. Tax is passed
        ' separately in tax_amt.
        Dim dr_amt As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, gross, ParameterDirection.Input)
        Dim dr_side As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, myjournal.Rows(0)("dr_side"), ParameterDirection.Input)
        Dim entryScreen As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, myjournal.Rows(0)("entryScreen"), ParameterDirection.Input)

        Dim AddDescription As SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, myjournalDetails.Rows(0)("AddDescription"), ParameterDirection.Input)
        Dim LessDescription As SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, myjournalDetails.Rows(0)("LessDescription"), ParameterDirection.Input)
        Dim edit_user As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
        Dim AddAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, myjournalDetails.Rows(0)("AddAmt"), ParameterDirection.Input)
        Dim LessAmt As SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, myjournalDetails.Rows(0)("LessAmt"), ParameterDirection.Input)
        Dim RoundOffAmt As SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, myrounfOffAmount, ParameterDirection.Input)
        Dim tax_amt As SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, tax, ParameterDirection.Input) 'total sale tax amount
        Dim ID1 As SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, myjournalDetails.Rows(0)("ID1"), ParameterDirection.Input)
        Dim T1 As SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, myjournalDetails.Rows(0)("T1"), ParameterDirection.Input)
        Dim T11 As SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, myjournalDetails.Rows(0)("T11"), ParameterDirection.Input)
        Dim is_memo As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, myjournal.Rows(0)("is_memo"), ParameterDirection.Input)
        Dim AdjDescription As SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, myjournalDetails.Rows(0)("AdjDescription"), ParameterDirection.Input)
        Dim AdjAmt As SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, myjournalDetails.Rows(0)("AdjAmt"), ParameterDirection.Input)
        Dim AdjReferance As SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, myjournalDetails.Rows(0)("AdjReferance"), ParameterDirection.Input)
        Dim CessAmt As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, myitemtranGroupbyjournalGUID.Rows(0)("TotCess"), ParameterDirection.Input)
        Dim journalGUID As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, myjournal.Rows(0)("journalGUID"), ParameterDirection.Input)
        Dim T2 As SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, myjournalDetails.Rows(0)("T2"), ParameterDirection.Input)
        Dim T3 As SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, myjournalDetails.Rows(0)("T3"), ParameterDirection.Input)
        Dim D2 As SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, myjournalDetails.Rows(0)("D2"), ParameterDirection.Input)
        Dim N2 As SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, myjournalDetails.Rows(0)("N2"), ParameterDirection.Input)
        Dim ID2 As SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, myjournalDetails.Rows(0)("ID2"), ParameterDirection.Input)
        Dim TCSamount As SqlParameter = oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, myjournalDetails.Rows(0)("TCSamount"), ParameterDirection.Input)
        Dim ID3 As SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, myjournalDetails.Rows(0)("ID3"), ParameterDirection.Input)


        ilist.Add(journal_dt)
        ilist.Add(voucher_id)
        ilist.Add(EntryType)
        ilist.Add(journal_remarks)
        ilist.Add(DrAccID)
        ilist.Add(CrAccID)
        ilist.Add(dr_amt)
        ilist.Add(dr_side)
        ilist.Add(entryScreen)
        ilist.Add(AddDescription)
        ilist.Add(LessDescription)
        ilist.Add(edit_user)
        ilist.Add(AddAmt)
        ilist.Add(LessAmt)
        ilist.Add(RoundOffAmt)
        ilist.Add(tax_amt)
        ilist.Add(ID1)
        ilist.Add(T1)
        ilist.Add(T11)
        ilist.Add(is_memo)
        ilist.Add(AdjDescription)
        ilist.Add(AdjAmt)
        ilist.Add(AdjReferance)
        ilist.Add(CessAmt)
        ilist.Add(journalGUID)
        ilist.Add(T2)
        ilist.Add(T3)
        ilist.Add(D2)
        ilist.Add(N2)
        ilist.Add(ID2)
        ilist.Add(TCSamount)
        ilist.Add(ID3)

        oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, ilist)

    End Sub
    ''' <summary>
    ''' Closes without touching data. btnSaveDetails disables this button before it starts.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Read-only check over the selected bills. It lists those whose dr_amt in SalesWithJournalID
    ''' differs from TotGross in ItemTranGroupByJournalGUID, the value EditSales sends as dr_amt. It
    ''' shows the mismatch count, then each JournalID in its own message box, and changes no data.
    ''' </summary>
    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles CButton1.Click
        Dim remindQualities As New List(Of String)
        Dim somevalue As Object
        Dim selectedRows() As Integer
        selectedRows = GridView1.GetSelectedRows()

        For Each rowHandle As Integer In selectedRows
            If rowHandle < 0 Then Continue For
            somevalue = GridView1.GetRowCellValue(rowHandle, "journalID")
            remindQualities.Add(somevalue)
        Next


        Dim sQ As String = ""
        ' The selected IDs are joined unquoted into the IN list, as in btnSaveDetails. The inner
        ' join drops journals that are missing from either view.
        sQ = "select ItemTranGroupByJournalGUID.JournalID,SalesWithJournalID.GrossAmt,NetAmt,TotGross,TotTax,journalGUID,TotCess 
                    from ItemTranGroupByJournalGUID inner join
                    SalesWithJournalID on 
                    SalesWithJournalID.journalID = ItemTranGroupByJournalGUID.JournalID
                    WHERE ItemTranGroupByJournalGUID.JournalID in(" & String.Join(",", remindQualities) & ") and 
                    SalesWithJournalID.dr_amt <> ItemTranGroupByJournalGUID.TotGross"


        Dim myitemTran As DataTable = Nothing

        If remindQualities.Count > 0 Then
            myitemTran = oSQL.openQuery(sQ, -100)
        End If
        ' No selection leaves myitemTran as Nothing, so the method returns without any message.
        If myitemTran Is Nothing Then Return
        ' The count is shown even when it is zero. When there are matches, it is shown a second
        ' time below.
        MessageBox.Show(myitemTran.Rows.Count.ToString)
        If myitemTran.Rows.Count > 0 Then
            MessageBox.Show(myitemTran.Rows.Count.ToString)
            For Each row As System.Data.DataRow In myitemTran.Rows
                MessageBox.Show(row("JournalID").ToString)
            Next

            myitemTran.Clear()
        End If
        MessageBox.Show("Completed successfully")
    End Sub
End Class
End Namespace
