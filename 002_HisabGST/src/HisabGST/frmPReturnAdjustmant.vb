' Lists purchase-return journals dated between DateFrom and DateTo in a grid. For the rows the
' user selects, it raises each item line's billRate by 5%, recalculates that line's amounts, and
' saves both the line and its journal header through stored procedures. Load fills the grid, and
' btnSaveDetails_Click gathers the selected journalID values, runs two bulk updates, then calls
' koto once per ItemTran row. koto rereads the row by hID, derives discount, tax and net figures
' from it and the global oOPTION1 settings, saves them with usp_UpdateItemTran, and then calls
' EditSales. EditSales totals the journal's lines, recalculates the round-off and saves the header
' with usp_EditPurchaseSale. Errors raised in koto or EditSales are shown for that row and the
' loop moves on.
Imports HisabSys

Namespace HisabGST
Public Class frmPReturnAdjustmant
    ''' <summary>
    ''' Both dates are kept as text and spliced into the Load query, so they must be set before the
    ''' form loads; Load reads them only once.
    ''' </summary>
    Private _DateFrom As String = ""
    Private _DateTo As String = ""
    ''' <summary>
    ''' Replaced by the openQuery result in Load and bound to GridControl1; its journalID column is
    ''' what the save handler reads back from the selected rows.
    ''' </summary>
    Private Bills As New DataTable()

    Public Property DateFrom() As String
        Get
            Return _DateFrom
        End Get
        Set(value As String)
            _DateFrom = value
        End Set
    End Property
    Public Property DateTo() As String
        Get
            Return _DateTo
        End Get
        Set(value As String)
            _DateTo = value
        End Set
    End Property

    Private Sub frmPReturnAdjustmant_DE() Handles Me.DE
        Try
            ' Setting CancelButton makes the Esc key press btnExit.
            Me.CancelButton = btnExit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmPReturnAdjustmant_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Bills.Clear()
            Dim str As String = ""
            ' The dates are compared by the server as the strings given; single quotes are doubled
            ' so a quote in either value stays inside its literal.
            str = "select journal_dt,voucher_id,GrossAmt,nm,journalID from PuschaseReturnJournalID where journal_dt between '" + _DateFrom.ToString().Trim().Replace("'", "''") + "' And '" + _DateTo.ToString().Trim().Replace("'", "''") + "' ORDER BY journal_dt, voucher_no"
            Bills = DataMaster.oSQL.openQuery(str, -100)
            Me.GridControl1.DataSource = Bills
            Me.GridControl1.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()

    End Sub

    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        ' btnCancel stays disabled for the rest of the form's life, since this handler always ends
        ' by closing the form.
        btnCancel.Enabled = False
        Dim cnt As New List(Of String)

        ' The grid reports group rows with negative handles, so the check below keeps only data
        ' rows.
        For Each rowIndex As Integer In Me.GridView1.GetSelectedRows()
            If rowIndex >= 0 Then
                Dim id As Object = Me.GridView1.GetRowCellValue(rowIndex, "journalID")
                cnt.Add(id)
            End If
        Next

        Dim str As String = ""
        str = "select * from ItemTran where JournalID in(" & String.Join(",", cnt) & ")"

        Dim dt1 As DataTable = Nothing
        ' With nothing selected, the updates and the per-row loop are all skipped, yet the success
        ' message still shows and the form closes.
        If cnt.Count > 0 Then
            ' dt1 is read before the billRate update, but only its hID column is used; koto
            ' rereads each row by hID, so it works from the raised rate.
            dt1 = DataMaster.oSQL.openQuery("select * from ItemTran where JournalID in(" & String.Join(",", cnt) & ")", -100)
            ' This clears is_memo on every journal whose entryScreen is 'PurchaseReturn', not only
            ' on the selected journals.
            DataMaster.oSQL.Run.NonQuery("update journal set is_memo=0 where entryScreen='PurchaseReturn'", -100)
            ' Raises billRate by 5% on every item row of the selected journals, for example 200
            ' becomes 210; saving the same journals again compounds it to 220.50.
            DataMaster.oSQL.Run.NonQuery("update ItemTran set billRate = billRate + (billRate * 0.05) WHERE JournalID in(" & String.Join(",", cnt) & ")", -100)

            ' Shows how many journals were selected, not how many item rows will be recalculated.
            MessageBox.Show(cnt.Count.ToString())
        End If


        If dt1 IsNot Nothing Then
            If dt1.Rows.Count > 0 Then
                ' koto ends by re-posting the row's journal, so a journal with three item rows is
                ' re-posted three times. Only the last pass sees all of its lines recalculated.
                For Each r As DataRow In dt1.Rows
                    koto(r("hID"))
                Next
                dt1.Clear()
            End If
        End If

        MessageBox.Show("Completed successfully")
        GC.Collect()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Recalculates one ItemTran line from its stored quantities, rates and percentages and the
    ''' oOPTION1 tax settings, then saves it and refreshes its journal. A hID with no row does
    ''' nothing. Any failure, such as a null column that cannot become Decimal, is shown through
    ''' MyError.ViewSingle, and the caller continues with the next row.
    ''' </summary>
    Private Sub koto(hID As Integer)
        Try
            Dim dt As DataTable = Nothing
            dt = DataMaster.oSQL.openQuery("select * from ItemTran where hID = " & hID.ToString(), -100)

            Dim mQty, mTotQty, mTradeRate, mGrossAmount, mTaxableAmount, mTaxAmount, mNetAmount As Decimal
            Dim mTradeDiscount, mTradeDiscAmt, mIdisc, mIdiscAmt As Decimal
            Dim mCPercent, mCAmt, mCessAmt, mTaxPercent As Decimal
            mTradeRate = 0
            mGrossAmount = 0
            mTradeDiscount = 0
            mIdisc = 0
            mQty = 0
            mTotQty = 0
            mIdiscAmt = 0
            mTradeDiscAmt = 0
            mCPercent = 0
            mCAmt = 0
            mTaxableAmount = 0
            mNetAmount = 0
            mCessAmt = 0
            mTaxAmount = 0
            mTaxPercent = 0
            Dim mItemID As Integer = 0
            Dim mConversionRatio As Decimal = 0
            Dim mTotGrass As Decimal = 0
            Dim mTotNet As Decimal = 0
            If dt.Rows.Count > 0 Then
                mTradeDiscount = dt.Rows(0)("TradeDiscPercent")
                mIdisc = dt.Rows(0)("idiscPercent")
                mQty = dt.Rows(0)("Qty")
                mTotQty = dt.Rows(0)("TotQty")
                mTradeRate = dt.Rows(0)("BillRate")
                mIdiscAmt = dt.Rows(0)("SplDiscAmt")
                ' Some variables load from columns of other names: mCPercent takes NCCDAmt,
                ' mTaxPercent takes cst_rt, and mTaxableAmount starts from taxpercent. That
                ' starting taxable value survives whenever the tax branches below do not overwrite
                ' it.
                mCPercent = dt.Rows(0)("NCCDAmt")
                mCessAmt = dt.Rows(0)("CessAmt")
                mTaxPercent = dt.Rows(0)("cst_rt")
                mTaxableAmount = dt.Rows(0)("taxpercent")
                ' Bsrate is used only by tax type 1, and only when it is positive.
                Dim Bsrate As Decimal = dt.Rows(0)("mrpall")
                mItemID = dt.Rows(0)("ItemID")
                ' This is the divisor for the type-1 taxable value; a zero ratio throws on the
                ' Decimal division there, and the row is skipped.
                mConversionRatio = DataMaster.oSQL.Run.GetValue("SELECT ConversionRatio FROM ItemsList WHERE hID = " & mItemID.ToString())

                ' For example, Qty 10 at a rate of 50 gives a gross of 500.
                mGrossAmount = mQty * mTradeRate
                ' This replaces the SplDiscAmt value loaded above: an idiscPercent of 2 on a gross
                ' of 500 gives 10. Discount amounts are added, not subtracted, in every total
                ' below, so they lower a total only when their percent is negative.
                mIdiscAmt = (mIdisc * 0.01) * mGrossAmount


                ' With TradeDisAfterIdisSales, the trade discount is taken on gross plus the
                ' item-discount amount, e.g. 1% of (500 + 10) = 5.10; otherwise it is taken on
                ' gross alone, giving 5.
                If oOPTION1.TradeDisAfterIdisSales Then
                    If mTradeDiscount < 0 Then
                        mTradeDiscAmt = (mTradeDiscount * (mGrossAmount + mIdiscAmt)) * 0.01
                    Else
                        mTradeDiscAmt = (mTradeDiscount * (mGrossAmount + mIdiscAmt)) * 0.01
                    End If
                Else
                    If mTradeDiscount > 0 Then
                        mTradeDiscAmt = (mTradeDiscount * mGrossAmount) * 0.01
                    Else
                        mTradeDiscAmt = (mTradeDiscount * mGrossAmount) * 0.01
                    End If
                End If

                ' mTotNet gathers the two discount amounts and the NCCDAmt value; it feeds only
                ' the net amount.
                mTotNet = mIdiscAmt + mTradeDiscAmt + mCPercent
                ' Type 0 taxes rate times quantity plus mCPercent and cess, and the discount
                ' amounts with TaxAfterDiscSales. With
                ' TaxonFreeSales, TotQty replaces Qty, so the free quantity is taxed too.
                If oOPTION1.SaleTaxType = 0 Then
                    If oOPTION1.TaxAfterDiscSales Then
                        If oOPTION1.TaxonFreeSales Then
                            mTaxableAmount = ((mTotQty * mTradeRate) + (mIdiscAmt + mTradeDiscAmt + mCPercent) + mCessAmt)
                        Else
                            mTaxableAmount = ((mQty * mTradeRate) + (mIdiscAmt + mTradeDiscAmt + mCPercent) + mCessAmt)
                        End If
                    Else
                        If oOPTION1.TaxonFreeSales Then
                            mTaxableAmount = ((mTotQty * mTradeRate) + mCPercent + mCessAmt)
                        Else
                            mTaxableAmount = ((mQty * mTradeRate) + mCPercent + mCessAmt)
                        End If
                    End If
                    mTaxAmount = (mTaxableAmount * mTaxPercent) * 0.01
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    If oOPTION1.TaxAfterDiscSales Then
                        If Bsrate > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                mTaxableAmount = ((Bsrate / mConversionRatio) * mTotQty) + (mIdiscAmt + mTradeDiscAmt + mCPercent) + mCessAmt
                            Else
                                mTaxableAmount = ((Bsrate / mConversionRatio) * mQty) + (mIdiscAmt + mTradeDiscAmt + mCPercent) + mCessAmt
                            End If
                        End If
                    Else
                        If Bsrate > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                mTaxableAmount = ((Bsrate / mConversionRatio) * mTotQty)
                            Else
                                mTaxableAmount = ((Bsrate / mConversionRatio) * mQty)
                            End If
                        End If
                    End If
                    ' Any SaleTaxType other than 0 or 1 leaves mTaxAmount at 0 and mTaxableAmount
                    ' as loaded.
                    mTaxAmount = ((mTaxableAmount * mTaxPercent) * 0.01)
                End If
                ' mCPercent enters both directly and through mTotNet. With gross 500, item
                ' discount 10, no trade discount, NCCDAmt or cess, and type 0 tax at 5% on 500,
                ' the net is 500 + 25 + 10 = 535.
                mNetAmount = mGrossAmount + mTaxAmount + mTotNet + mCessAmt + mCPercent
                ' This is the per-unit net over total quantity including free units: 535 / 10 =
                ' 53.5. It stays 0 unless both the net and TotQty are positive.
                If mNetAmount > 0 And mTotQty > 0 Then
                    mTotGrass = mNetAmount / mTotQty
                Else
                    mTotGrass = 0
                End If

                Dim mTotNetAmt As Decimal = 0
                ' For type 0, the stored gross leaves out tax and cess (535 - 25 = 510); for type
                ' 1 it is the full net. Any other type leaves it at 0.
                If oOPTION1.SaleTaxType = 0 Then
                    mTotNetAmt = mNetAmount - mTaxAmount - mCessAmt
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    mTotNetAmt = mNetAmount
                End If

                Dim mTotNetAmt1 As Decimal = 0
                ' The per-unit figure from the line above, 510 / 10 = 51 in the example, is 0 when
                ' the amount or TotQty is not positive.
                If oOPTION1.SaleTaxType = 0 And mTotNetAmt > 0 And mTotQty > 0 Then
                    mTotNetAmt1 = mTotNetAmt / mTotQty
                ElseIf oOPTION1.SaleTaxType = 1 And mNetAmount > 0 And mTotQty > 0 Then
                    mTotNetAmt1 = mNetAmount / mTotQty
                End If

                Dim t As SqlClient.SqlParameter
                ' The recalculated figures go into TaxRate, TaxAmt, gross_amt, TradeRate,
                ' NetTradeRate, NetRate, PrevRate, TaxableAmt and NetAmt; most other parameters
                ' copy the row back as read.
                Dim myParamter As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

                t = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, dt.Rows(0)("hID"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, dt.Rows(0)("journalGUID"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, dt.Rows(0)("ItemID"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, dt.Rows(0)("batch"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, dt.Rows(0)("mybatch"), ParameterDirection.Input)
                myParamter.Add(t)
                ' expdt is converted late-bound through ToLongDateString, so a null expiry date
                ' fails here and the row is skipped.
                t = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dt.Rows(0)("expdt").ToLongDateString(), ParameterDirection.Input)
                myParamter.Add(t)

                t = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, mQty, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, dt.Rows(0)("freeqty"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, dt.Rows(0)("totqty"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, dt.Rows(0)("totSaleQty"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, dt.Rows(0)("SaleUnitID"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, dt.Rows(0)("billqty"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, dt.Rows(0)("billUnitID"), ParameterDirection.Input)
                myParamter.Add(t)

                ' This is the billRate as reread, so it already includes the 5% raise applied in
                ' the save handler.
                t = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, dt.Rows(0)("billRate"), ParameterDirection.Input)
                myParamter.Add(t)
                ' TaxRate, NetTradeRate and PrevRate all receive the same per-unit figure,
                ' mTotNetAmt1.
                t = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, mTotNetAmt1, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, dt.Rows(0)("prate"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, dt.Rows(0)("mrpall"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, dt.Rows(0)("mrpbeforetax"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, dt.Rows(0)("idiscPercent"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, dt.Rows(0)("TradeDiscPercent"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, dt.Rows(0)("SplDiscAmt"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, dt.Rows(0)("TaxID"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, dt.Rows(0)("TaxAfterDisc"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, dt.Rows(0)("TaxonFree"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, dt.Rows(0)("TaxPercent"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, mTaxAmount, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, dt.Rows(0)("cst_rt"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, mTotNetAmt, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, dt.Rows(0)("NCCDPercent"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, dt.Rows(0)("NCCDAmt"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, dt.Rows(0)("CessPercent"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, mTradeRate, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, mTotNetAmt1, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, mTotGrass, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, mTotNetAmt1, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, mTaxableAmount, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, mNetAmount, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, dt.Rows(0)("BinID"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, dt.Rows(0)("dr_side"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, dt.Rows(0)("is_memo"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, dt.Rows(0)("CessAmt"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, dt.Rows(0)("referance"), ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
                myParamter.Add(t)
                t = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
                myParamter.Add(t)

                DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", myParamter, -100)
                ' The journal is refreshed only after the line is saved, so the grouped totals
                ' EditSales reads include this line's new amounts.
                EditSales(dt.Rows(0)("journalGUID"))

            End If

        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds one journal header from the current totals of its item lines and its journalDetails
    ''' row, then saves it with usp_EditPurchaseSale. It has no handler of its own, so any error
    ''' surfaces in koto's catch. Each of the three queries must return a row, since Rows(0) is read
    ''' without a check.
    ''' </summary>
    Private Sub EditSales(ByVal myjournalGUID As String)
        Dim dt As DataTable = Nothing
        Dim dt_journal As DataTable = Nothing

        Dim dtNarration As DataTable = Nothing

        ' The grouped view supplies the journal's summed gross, tax and cess; a null sum is
        ' treated as 0 just below.
        dt = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = '" & Replace(myjournalGUID, "'", "''") & "'", -100)
        dt_journal = DataMaster.oSQL.openQuery("SELECT * FROM journal WHERE journalGUID = '" & Replace(myjournalGUID, "'", "''") & "'", -100)
        dtNarration = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = '" & Replace(myjournalGUID, "'", "''") & "'", -100)

        Dim mAddAmt As Decimal = 0
        Dim mTotPaying As Decimal = 0
        Dim mTotPayingWithoutRound As Decimal = 0
        Dim mRoundOff As Decimal = 0
        Dim mGross As Decimal = 0
        Dim mTax As Decimal = 0
        Dim mCess As Decimal = 0

        mGross = IIf(IsDBNull(dt.Rows(0)("TotGross")) = True, 0, dt.Rows(0)("TotGross"))
        mTax = IIf(IsDBNull(dt.Rows(0)("TotTax")) = True, 0, dt.Rows(0)("TotTax"))
        mCess = IIf(IsDBNull(dt.Rows(0)("TotCess")) = True, 0, dt.Rows(0)("TotCess"))
        ' AddAmt and LessAmt are both added, so LessAmt lowers the total only when it is stored
        ' negative. For example, 510 + 25 + 0 + 0.4 + 0 = 535.4.
        mAddAmt = ((mGross + mTax + mCess) + dtNarration.Rows(0)("AddAmt") + dtNarration.Rows(0)("LessAmt"))
        ' Decimal Math.Round rounds half to even, so 535.4 becomes 535 and 534.5 becomes 534.
        mTotPaying = Math.Round(mAddAmt)
        ' The round-off is the rounded total minus the exact one, here 535 - 535.4 = -0.4.
        mRoundOff = (mTotPaying - mAddAmt)
        mTotPayingWithoutRound = mGross + mTax + mCess + dtNarration.Rows(0)("AddAmt") + dtNarration.Rows(0)("LessAmt") + mRoundOff

        Dim t As SqlClient.SqlParameter
        Dim myParamater As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

        t = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dt_journal.Rows(0)("journal_dt").ToLongDateString(), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, dt_journal.Rows(0)("voucher_id"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, dt_journal.Rows(0)("EntryType"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, dt_journal.Rows(0)("journal_remarks"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, dt_journal.Rows(0)("DrAccID"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, dt_journal.Rows(0)("CrAccID"), ParameterDirection.Input)
        myParamater.Add(t)
        ' dr_amt carries only the line gross; tax and cess travel in their own parameters.
        t = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, mGross, ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, dt_journal.Rows(0)("dr_side"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, dt_journal.Rows(0)("entryScreen"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, dtNarration.Rows(0)("AddDescription"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, dtNarration.Rows(0)("LessDescription"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, dtNarration.Rows(0)("AddAmt"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, dtNarration.Rows(0)("LessAmt"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, mRoundOff, ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, mTax, ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, dtNarration.Rows(0)("ID1"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, dtNarration.Rows(0)("T1"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, dtNarration.Rows(0)("T11"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, dt_journal.Rows(0)("is_memo"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, dtNarration.Rows(0)("AdjDescription"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, dtNarration.Rows(0)("AdjAmt"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, dtNarration.Rows(0)("AdjReferance"), ParameterDirection.Input)
        myParamater.Add(t)
        ' CessAmt takes TotCess straight from the view, so a null total is passed as null here
        ' rather than the 0 used for mCess.
        t = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, dt.Rows(0)("TotCess"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, dt_journal.Rows(0)("journalGUID"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, dtNarration.Rows(0)("T2"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, dtNarration.Rows(0)("T3"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, dtNarration.Rows(0)("D2"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, dtNarration.Rows(0)("N2"), ParameterDirection.Input)
        myParamater.Add(t)
        t = DataMaster.oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, dtNarration.Rows(0)("ID2"), ParameterDirection.Input)
        myParamater.Add(t)

        DataMaster.oSQL.Paramertic.RunStored("usp_EditPurchaseSale", myParamater, -100)
    End Sub
    ''' <summary>
    ''' Closes without saving; this path is closed off once saving starts.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
