' Records item consumption lines (dr_side = 0) against one journal, identified by myHguid and
' myJournalID, in a Windows form. RecNavigator1 binds obs to the journal's ItemTran rows. obs1
' holds the ItemsList row of the current item. The grid and obsTotal are separate read-only
' queries that are reloaded after changes. Adding follows a fixed chain: BeforeAdd checks
' IsPageOpen and the row limit, OnAddEdit picks an item and a salable batch (myReferance) with an
' expiry check, BeforeSave confirms batch stock, and OnAddSave sends the line to
' usp_InsertItemTran. Editing captures tmpItemID and myReferance in BeforeEdit and saves through
' usp_UpdateItemTran, while a delete removes the ItemTran row directly.
Imports HisabSys
Imports HisabSys.ZENVAREX
Imports HisabSys.DataMaster
Imports System.Data.SqlClient
Imports HisabSys.DGVPrinterHelper
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings
Imports HisabSAP
Imports System.ComponentModel

Namespace HisabGST
Public Class ItemConsumption
    ''' <summary>
    ''' Bound by RecNavigator1 (SetPARENT in Load) to this journal's ItemTran rows. The batch,
    ''' quantity and rate boxes bind to it, and its Current row drives edit, delete, navigation and
    ''' the item ledger report.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' Holds the single ItemsList row for the item being shown or added. It supplies the name,
    ''' unit, bin, SaleUnitID and ConversionRatio, and the add and edit saves read their unit IDs
    ''' from it.
    ''' </summary>
    Dim obs1 As New BindingSource
    ''' <summary>
    ''' Latest ItemLedgerForSalePurchaseGrid row for the chosen item and batch referance. The add
    ''' path copies the batch name and rate from it.
    ''' </summary>
    Dim obsItemLedger As New BindingSource
    Dim obsItemTran As New BindingSource
    ''' <summary>
    ''' Per-journal totals row from ItemTranGroupByJournalGUID, reloaded in Load, after edits and on
    ''' each navigation.
    ''' </summary>
    Dim obsTotal As New BindingSource
    Dim obsJournalDetails As New BindingSource
    Dim obsPurchaseDetails As New BindingSource
    Dim obsOldrate As New BindingSource
    Dim oLookList1 As New oLookList
    ''' <summary>
    ''' Item of the current line at the moment Add starts, handed to the item picker as its previous
    ''' item.
    ''' </summary>
    Dim tmpPrevItem As Integer = 0
    Private _myHguid As String = ""
    Private _myJournalID As Integer = 0
    Private _myCustomerID As Integer = 0
    Private _myJournal_Dt As Date

    Dim CountDifferentMREP As Integer = 0
    ''' <summary>
    ''' Bill quantity of the line as it was before editing, captured in BeforeEdit.
    ''' </summary>
    Dim StockBeforeEdit As Decimal = 0
    ''' <summary>
    ''' Item of the line being added or edited. The picker sets it in OnAddEdit, or BeforeEdit takes
    ''' it from obs. The stock checks and the insert use it, so it must match the line being saved.
    ''' </summary>
    Dim tmpItemID As Integer = 0
    ''' <summary>
    ''' Units-per-sale-unit ratio of the chosen item, copied by tagItems.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1
    Dim lnTotProfit As Decimal = 0
    Dim lnGrossProfitBeforeEdit As Decimal = 0
    Dim lnTotNetAmount As Decimal = 0
    Dim lnTotNetAmountBeforeEdit As Decimal = 0
    Dim TradeDiscBeforeChange As Decimal = 0
    Dim HiddenDiscountBeforeChange As Decimal = 0
    Dim IDiscBeforeChange As Decimal = 0
    Dim EDBeforeChange As Decimal = 0
    Dim myTradeDisc As Decimal = 0
    Dim myItemDisc As Decimal = 0
    Dim myED As Decimal = 0
    Dim myBatch As String = ""
    Dim myReferance As String = ""
    Dim myHiddenDisc As Decimal = 0
    ''' <summary>
    ''' Becomes True only when Shown finishes its due-limit queries without error. Until then
    ''' BeforeAdd cancels every add.
    ''' </summary>
    Dim IsPageOpen As Boolean = False
    Dim PurchaseED As Decimal = 0
    Dim ItemCount As Integer
    ''' <summary>
    ''' Customer due limit, current balance and their difference, all filled in Shown.
    ''' </summary>
    Dim lnDueLimit As Decimal = 0
    Dim lnPresentDue As Decimal = 0
    Dim lnAvailableLimit As Decimal = 0
    ''' <summary>
    ''' While this is zero, the add path copies the ledger prate into the bill rate. A non-zero
    ''' value replaces that rate.
    ''' </summary>
    Dim lnTempBillRate As Decimal = 0

    Public Property myHguid() As String
        Get
            myHguid = _myHguid
        End Get
        Set(ByVal value As String)
            _myHguid = value
        End Set
    End Property

    Public Property myJournalID() As Integer
        Get
            myJournalID = _myJournalID
        End Get
        Set(ByVal value As Integer)
            _myJournalID = value
        End Set
    End Property

    ''' <summary>
    ''' Date handed to the item picker in ShowItemListArray. The expiry check in OnAddEdit reads the
    ''' journal date from the database instead.
    ''' </summary>
    Public Property myJournal_Dt() As Date
        Get
            myJournal_Dt = _myJournal_Dt
        End Get
        Set(ByVal value As Date)
            _myJournal_Dt = value
        End Set
    End Property

    ''' <summary>
    ''' Customer used for the due-limit figures in Shown and for the history and discount lookups in
    ''' showPopUp and the Tag*Discount functions.
    ''' </summary>
    Public Property myCustomerID() As Integer
        Get
            myCustomerID = _myCustomerID
        End Get
        Set(ByVal value As Integer)
            _myCustomerID = value
        End Set
    End Property


    ''' <summary>
    ''' Runs on the form's DE event. It links oAEM1 to the add, edit, delete and exit buttons and
    ''' sets the decimal places for quantity and rate from the options. It then binds the entry
    ''' boxes to obs and obs1, refreshes the navigator and recomputes the net amount.
    ''' </summary>
    Private Sub ItemConsumption_DE() Handles Me.DE
        Try
            Me.CancelButton = Me.btnExit

            With oAEM1
                .SaveButtonCaption = "&Save"
                .setTagInvert(btnItem)
                .setTagInvert(btnPurchase)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)

                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With
            ' Decimal places come from the global options, so entry matches the configured
            ' quantity and amount precision.
            txtQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            txtBillRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt
            ''--------------------txt box
            txtProductName.SetBind(obs1, "nm")
            txtBatch.SetBind(obs, "batch")
            txtQty.SetBind(obs, "qty")
            txtBillRate.SetBind(obs, "billRate")
            lblUnit.SetBind(obs1, "SaleUnit")
            lblBin.SetBind(obs1, "BinName")
            ' The navigator is refreshed before fillvalueOnNavigation so that the net amount is
            ' computed from the freshly bound quantity and rate.
            RecNavigator1.DeRefresh()
            fillvalueOnNavigation()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    Private Sub ItemConsumption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            With RecNavigator1
                .SetConnString()
                ' Only consumption rows (dr_side = 0) of this journal are kept before SetPARENT
                ' binds obs, so obs.Count below counts just those lines.
                .TableParent.Filter = "dr_side = 0 and journalGUID =" & ToSave(_myHguid)
                .SetPARENT(obs, "ItemTran", "hID")
            End With

            '--------------------grid init
            If obs.Count > 0 Then
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & ToSave(_myHguid) & " ORDER BY hID")
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE dr_side = 0 and journalGUID = " & ToSave(_myHguid))
            Else
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ")
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")
            End If
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With
            With DataGridView1.ColDisplay
                ' The hID column is kept at zero width. CellContentClick reads it to move the
                ' navigator to the clicked line.
                .CaptionList = "Item, Quantity,Net Amount, hID"
                .WidthList = "175,80,100,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            DataGridView1.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Columns 1 and 2 are quantity and net amount, shown with two decimals and thousands
            ' separators.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"

            ' Opens on the last line of the journal.
            DataGridView1.GoRowBottom()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the entry boxes for both modes. In edit mode it only reloads the ledger row for the
    ''' current line's batch. In add mode it asks for an item and cancels on zero stock or no
    ''' choice. It then asks for a batch with stock, warns on expiry, and fills batch, quantity and
    ''' rate from that batch's latest ledger row.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.editmode = True And oAEM1.addmode = False Then
                ' myReferance here was set by BeforeEdit from the current ItemTran row, so this
                ' loads the ledger row for the line being edited.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=0 AND referance = " & ToSave(myReferance) & " AND itemID =" & obs.Current("ItemID").ToString & " ORDER BY journal_dt DESC")
            End If
            If oAEM1.addmode Then
                ' Cleared so that a batch from an earlier line is not reused.
                myReferance = ""
                Dim SaleItemID As Integer = 0
                Dim SaleStock As Decimal = 0.0
                Dim itemList As ArrayList = Nothing
                ' Element 0 is the chosen item ID and element 1 its stock quantity from the
                ' picker. Both stay 0 when the result is Nothing.
                itemList = ShowItemListArray()
                If itemList IsNot Nothing Then
                    SaleItemID = itemList(0)
                    SaleStock = itemList(1)
                End If
                ' An item with zero stock cancels the add and puts focus back on Add. An ID of 0
                ' means nothing was chosen and is handled by the Else below.
                If SaleItemID > 0 AndAlso SaleStock = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If
                If SaleItemID > 0 Then

                    ' The chosen item's row is loaded first, so unit, bin and conversion ratio are
                    ' ready before the batch is picked.
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & SaleItemID)
                    tmpItemID = obs1.Current("hID")
                    Call tagItems()
                    Me.Focus()
                Else
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                    tmpItemID = 0
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                Call ShowDgvPreviousSales(tmpItemID)
                ' The expiry limit is the journal date plus ExpiryWarningDays. For example, with
                ' 30 warning days, a batch expiring within 30 days after the journal date is
                ' treated as expired.
                Dim myJrlDt As Object = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)
                myJrlDt = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, myJrlDt)
                ' Groups the item's batch stock by MRP and keeps only groups with positive sale
                ' quantity. No rows means nothing is salable, and the add is cancelled with a
                ' message naming the limit date.
                Using CD As DataTable = oSQL.openQuery("SELECT SUM(SaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.BatchStockDetails WITH (NOLOCK)
                                                                    WHERE ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SaleQty)>0")
                    If CD.Rows.Count > 0 Then
                        oLIB.Systems.ShowWaitInFormReset = False
                        ' Batch list for the item, given the expiry limit. It returns the
                        ' referance of the chosen batch, which keys every later step.
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), myJrlDt)
                        Dim ExpValid As String = ""
                        ' The CASE compares the batch's ExpDt with the limit. An expiry after the
                        ' limit gives 'valid'; an expiry on or before it gives 'invalid'. Only
                        ' batches of this item with SaleQty above zero and the chosen referance
                        ' are considered.
                        ExpValid = oSQL.Run.GetValue("SELECT CASE WHEN ExpDt > " & Dates.ToSaveSql(myJrlDt.ToLongDateString) & " THEN 'valid' ELSE 'invalid' END AS Remarks,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & tmpItemID.ToString & " AND REFERANCE=" & ToSave(myReferance))
                        ' An expiring batch can still be used if the user answers Yes. Answering
                        ' No cancels the add, returns focus to Add and refreshes the navigator.
                        If ExpValid = "invalid" Then
                            Dim objDialog As DialogResult
                            objDialog = MessageBox.Show("This is a Expiry Item. Do You want to sale this", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                            If objDialog = DialogResult.No Then
                                Me.oAEM1.PerformCancel()
                                Me.Focus()
                                btnAdd.Select()
                                Me.RecNavigator1.Refresh()
                                Exit Sub
                            End If
                        End If
                        Me.txtQty.Focus()
                    Else
                        MessageBox.Show("No Stock Available with in expiry " + myJrlDt.ToShortDateString)
                        Me.oAEM1.PerformCancel()
                        Exit Sub
                    End If
                End Using
                ' Latest ledger row for this item and batch, newest journal_dt first. It supplies
                ' the batch name and the purchase rate.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=0 AND referance = " & ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString & " ORDER BY journal_dt DESC")

                If obsItemLedger.Count > 0 Then
                    myBatch = obsItemLedger.Current("batch")
                    Me.txtBatch.Text = myBatch
                    ' Quantity defaults to the whole salable stock of the batch. For example, if
                    ' BatchStock rows with saleQty 6 and 4 exist, the box shows 10, and the user
                    ' can lower it before saving.
                    Me.txtQty.Text = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString)
                    ' The rate defaults to the ledger prate, so the line is valued at purchase
                    ' rate unless lnTempBillRate holds a value.
                    If lnTempBillRate = 0.0 Then
                        Me.txtBillRate.Text = obsItemLedger.Current("prate")
                    Else
                        Me.txtBillRate.Text = lnTempBillRate
                    End If
                    Dim lnItemDiscountVal As Decimal = CType(obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate"), Decimal)
                    Dim lnItemDiscount As Decimal
                    If lnItemDiscountVal = 0.0 Then
                        lnItemDiscount = CType(obsItemLedger.Current("TradeDiscPercent"), Decimal)
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            lnItemDiscount = CType((lnItemDiscountVal / obsItemLedger.Current("TradeRate")) * 100, Decimal)
                        End If
                    End If
                Else
                    ' With no ledger row for the batch, the batch is stored as '.', the same
                    ' placeholder BeforeSave uses for a blank batch.
                    Me.txtBatch.Text = "."
                End If
            End If

            ' Discount and excise work values are reset on every add or edit. Both saves send
            ' zeros for the matching parameters.
            myTradeDisc = 0.0
            myItemDisc = 0.0
            myED = 0.0
            myHiddenDisc = 0.0
            Me.Focus()
            Me.txtQty.Select()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the save when no BatchStock quantity exists for the item and the batch referance
    ''' picked earlier. A blank batch box is first turned into '.'.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim IsIssueQtyvalid As Boolean = False
            If Me.txtBatch.Text.Trim = "" Then
                Me.txtBatch.Text = "."
            End If
            ''''' Check salable stock for the batch
            Dim SalableStock As Object = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & ToSave(myReferance).ToString)
            ' A NULL sum (no matching rows) turns into an empty string and cancels the save with a
            ' stop message. Any non-null sum, including 0, lets the save continue.
            If Len(SalableStock.ToString) > 0 Then
                IsIssueQtyvalid = True
            Else
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                IsIssueQtyvalid = False
                Me.txtQty.Focus()
            End If
            ' e.Cancel carries the result back to oAEM1, which then skips OnAddSave or OnEditSave.
            e.Cancel = Not IsIssueQtyvalid
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the new consumption line through usp_InsertItemTran, then reloads the grid and moves
    ''' to its last row.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim dtMREPCount As DataTable = Nothing
            ' Counts distinct MRPs among the item's batches that still have stock. For example,
            ' two batches at MRP 50 and one at 55 give 2. Errors are swallowed, so the save goes
            ' on with the previous count.
            CountDifferentMREP = oSQL.Run.GetValue("SELECT count(distinct(mrpall)) as CountDifferentMREP FROM BatchStockDetails WHERE ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY ItemID
                                                                    having SUM(SaleQty)>0")
        Catch ex As Exception

        End Try

        Try
            ' MkParam3Collection supplies the leading entries of ls1. After the call, ls1(0) is
            ' read as the success flag and ls1(2) as the message, so the inputs are appended after
            ' those entries.
            Dim ls1 As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection
            Dim prmJournalID As SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim prmJournalGUID As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim prmItemID As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            Dim prmBarcodeID As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim prmBatch As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim prmMyBatch As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' Expiry date is sent as NULL; the batch is identified through @batch and @referance.
            Dim prmExpdt As SqlParameter = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            ' Quantity, total, sale and bill quantities all take the entered quantity, with free
            ' quantity 0. For example, entering 5 sends 5 for each of them.
            Dim prmQty As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmFreeQty As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTotQty As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmTotSaleQty As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmSaleUnitID As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)

            Dim prmBillQty As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmBillUnitID As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            ' Bill, tax and purchase rates, and the trade, net trade, net and previous rates
            ' below, all take the entered bill rate, so the line is valued at a single rate.
            Dim prmBillRate As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)

            Dim prmTaxRate As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmPrate As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmMrpall As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmMrpBeforeTax As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmIdiscPercent As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTradeDiscPercent As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmSplDiscAmt As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim prmTaxID As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, 38, ParameterDirection.Input)
            ' Tax flags come from the sales options.
            Dim prmTaxAfterDisc As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim prmTaxonFree As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim prmTaxPercent As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTaxAmt As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmCst_Rt As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            ' Gross, taxable and net amounts all take txtNetAmt, which is quantity times rate. For
            ' example, 5 at 12.50 gives 62.50. Tax, cess, excise and discount fields are zero.
            Dim prmGrossAmt As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim prmNCCDPercent As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmNCCDAmt As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmCessPercent As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim prmTradeRate As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmNetTradeRate As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmNetRate As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmPrevRate As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmTaxableAmt As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim prmNetAmt As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim prmBinID As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim prmDrSide As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            ' update_by is recorded as the creating user.
            Dim prmCreateUser As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by, ParameterDirection.Input)
            Dim prmIsMemo As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prmCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmRemarks As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "", ParameterDirection.Input)
            ' Ties the saved line to the batch picked in OnAddEdit and checked in BeforeSave.
            Dim prmReferance As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim prmIsValid As SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim prmItemType As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim prmExcise As SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmEDamt As SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmMultiMrp As SqlParameter = oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, CountDifferentMREP, ParameterDirection.Input)
            Dim prmAddlCessRt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmAddlCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            ls1.Add(prmJournalID)
            ls1.Add(prmJournalGUID)
            ls1.Add(prmItemID)
            ls1.Add(prmBarcodeID)
            ls1.Add(prmBatch)
            ls1.Add(prmMyBatch)
            ls1.Add(prmExpdt)
            ls1.Add(prmQty)
            ls1.Add(prmFreeQty)
            ls1.Add(prmTotQty)
            ls1.Add(prmTotSaleQty)
            ls1.Add(prmSaleUnitID)
            ls1.Add(prmBillQty)
            ls1.Add(prmBillUnitID)
            ls1.Add(prmBillRate)
            ls1.Add(prmTaxRate)
            ls1.Add(prmPrate)
            ls1.Add(prmMrpall)
            ls1.Add(prmMrpBeforeTax)
            ls1.Add(prmIdiscPercent)
            ls1.Add(prmTradeDiscPercent)
            ls1.Add(prmSplDiscAmt)
            ls1.Add(prmTaxID)
            ls1.Add(prmTaxAfterDisc)
            ls1.Add(prmTaxonFree)
            ls1.Add(prmTaxPercent)
            ls1.Add(prmTaxAmt)
            ls1.Add(prmCst_Rt)
            ls1.Add(prmGrossAmt)
            ls1.Add(prmNCCDPercent)
            ls1.Add(prmNCCDAmt)
            ls1.Add(prmCessPercent)
            ls1.Add(prmTradeRate)
            ls1.Add(prmNetTradeRate)
            ls1.Add(prmNetRate)
            ls1.Add(prmPrevRate)
            ls1.Add(prmTaxableAmt)
            ls1.Add(prmNetAmt)
            ls1.Add(prmBinID)
            ls1.Add(prmDrSide)
            ls1.Add(prmCreateUser)
            ls1.Add(prmIsMemo)
            ls1.Add(prmCessAmt)
            ls1.Add(prmRemarks)
            ls1.Add(prmReferance)
            ls1.Add(prmIsValid)
            ls1.Add(prmItemType)
            ls1.Add(prmExcise)
            ls1.Add(prmEDamt)
            ls1.Add(prmMultiMrp)
            ls1.Add(prmAddlCessRt)
            ls1.Add(prmAddlCessAmt)

            ' Runs the insert. A false flag in ls1(0) shows the message from ls1(2), but the grid
            ' is reloaded either way.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", ls1)
            If CType(ls1(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(ls1(2).Value.ToString)
            Else
            End If
            ' Only the grid is reloaded here; totals are reloaded in AfterNavigation.
            Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & ToSave(_myHguid) & " ORDER BY hID")
            DataGridView1.GoRowBottom()
            Me.btnAdd.Select()
            Me.btnAdd.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Refuses to edit when there are no lines. Otherwise it captures the line's item, bill
    ''' quantity and batch referance, so OnAddEdit and BeforeSave check the same batch.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            RecNavigator1.DeRefresh()

            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If

            tmpItemID = obs.Current("itemid")
            StockBeforeEdit = obs.Current("billqty")
            ' The referance is read fresh from ItemTran by hID, not taken from the bound obs row.
            myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            Dim ls1 As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
            Dim prmhID As SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim prmJournalGUID As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim prmItemID As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            Dim prmBarcodeID As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim prmBatch As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim prmMyBatch As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim prmExpdt As SqlParameter = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Dim prmQty As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmFreeQty As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTotQty As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmTotSaleQty As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            ' Unit IDs come from obs1, the item row that AfterNavigation loaded for the current
            ' line.
            Dim prmSaleUnitID As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim prmBillQty As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmBillUnitID As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim prmBillRate As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmTaxRate As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmPrate As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmMrpall As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmMrpBeforeTax As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmIdiscPercent As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTradeDiscPercent As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmSplDiscAmt As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTaxID As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, 38, ParameterDirection.Input)
            ' Tax flags come from the purchase options.
            Dim prmTaxAfterDisc As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim prmTaxonFree As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim prmTaxPercent As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTaxAmt As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmCst_Rt As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmGrossAmt As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, CType(txtNetAmt.Value, Decimal), ParameterDirection.Input)
            Dim prmNCCDPercent As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmNCCDAmt As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmCessPercent As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmTradeRate As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, CType(txtBillRate.Value, Decimal), ParameterDirection.Input)
            Dim prmNetTradeRate As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, CType(txtBillRate.Value, Decimal), ParameterDirection.Input)
            Dim prmNetRate As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, CType(txtBillRate.Value, Decimal), ParameterDirection.Input)
            Dim prmPrevRate As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, CType(txtBillRate.Value, Decimal), ParameterDirection.Input)
            Dim prmTaxableAmt As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, CType(txtNetAmt.Value, Decimal), ParameterDirection.Input)
            Dim prmNetAmt As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, CType(txtNetAmt.Value, Decimal), ParameterDirection.Input)
            Dim prmBinID As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim prmDrSide As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmEditUser As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by, ParameterDirection.Input)
            Dim prmIsMemo As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prmCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmRemarks As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim prmReferance As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input)
            Dim prmIsValid As SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim prmItemType As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim prmExcise As SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmEDamt As SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmAddlCessRt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmAddlCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            ls1.Add(prmhID)
            ls1.Add(prmJournalGUID)
            ls1.Add(prmItemID)
            ls1.Add(prmBarcodeID)
            ls1.Add(prmBatch)
            ls1.Add(prmMyBatch)
            ls1.Add(prmExpdt)
            ls1.Add(prmQty)
            ls1.Add(prmFreeQty)
            ls1.Add(prmTotQty)
            ls1.Add(prmTotSaleQty)
            ls1.Add(prmSaleUnitID)
            ls1.Add(prmBillQty)
            ls1.Add(prmBillUnitID)
            ls1.Add(prmBillRate)
            ls1.Add(prmTaxRate)
            ls1.Add(prmPrate)
            ls1.Add(prmMrpall)
            ls1.Add(prmMrpBeforeTax)
            ls1.Add(prmIdiscPercent)
            ls1.Add(prmTradeDiscPercent)
            ls1.Add(prmSplDiscAmt)
            ls1.Add(prmTaxID)
            ls1.Add(prmTaxAfterDisc)
            ls1.Add(prmTaxonFree)
            ls1.Add(prmTaxPercent)
            ls1.Add(prmTaxAmt)
            ls1.Add(prmCst_Rt)
            ls1.Add(prmGrossAmt)
            ls1.Add(prmNCCDPercent)
            ls1.Add(prmNCCDAmt)
            ls1.Add(prmCessPercent)
            ls1.Add(prmTradeRate)
            ls1.Add(prmNetTradeRate)
            ls1.Add(prmNetRate)
            ls1.Add(prmPrevRate)
            ls1.Add(prmTaxableAmt)
            ls1.Add(prmNetAmt)
            ls1.Add(prmBinID)
            ls1.Add(prmDrSide)
            ls1.Add(prmEditUser)
            ls1.Add(prmIsMemo)
            ls1.Add(prmCessAmt)
            ls1.Add(prmRemarks)
            ls1.Add(prmReferance)
            ls1.Add(prmIsValid)
            ls1.Add(prmItemType)
            ls1.Add(prmExcise)
            ls1.Add(prmEDamt)
            ls1.Add(prmAddlCessRt)
            ls1.Add(prmAddlCessAmt)
            oSQL.Paramertic.RunStored("usp_UpdateItemTran", ls1)
            ' Same result handling as the insert: a false flag shows the returned message, and the
            ' grid and totals are reloaded regardless.
            If CType(ls1(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(ls1(2).Value.ToString)
            Else
            End If
            Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & ToSave(_myHguid) & " ORDER BY hID")
            With obsTotal
                ' Totals are filtered by JournalID here, whereas Load filters them by journalGUID.
                .DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE dr_side = 0 and JournalID = " & _myJournalID.ToString)
            End With
            ' Re-selects the edited line in the grid using the navigator's current ID.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            Me.btnAdd.Select()
            Me.btnAdd.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the current ItemTran row by its hID. Declining sets
    ''' e.Cancel. The grid is reloaded in both cases, and Esc is set to close the form again.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Msg.FontSize = 12.0!
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If Msg.Show("Want to delete this record ?", "Items", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then


                Dim strTable As String = "ItemTran"

                ' GetExpr builds the hID condition that limits DeleteCommand to this one row.
                Dim strExpr As String = oLIB.GetExpr("hID", obs.Current("hID").ToString)

                oSQL.Run.DeleteCommand(strTable, strExpr)

            Else
                e.Cancel = True
            End If
            Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & ToSave(_myHguid) & " ORDER BY hID")
            Me.CancelButton = btnExit
            Me.oAEM1.CancelByEsc = True
            btnDelete.Select()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' After a delete, the navigator is rebound so obs drops the removed row. The net amount is
    ''' then recomputed for whichever line is now current.
    ''' </summary>
    Private Sub oAEM1_AfterDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()
        fillvalueOnNavigation()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the conversion ratio and the sale unit caption from the item row in obs1. It is
    ''' called once the picked item has been loaded.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("SaleUnit").ToString
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps obs1, the net amount, the grid selection and the totals in step with the line the
    ''' navigator lands on. With no lines, empty result sets clear the item details and totals.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
                Call fillvalueOnNavigation()
                ' In edit mode the grid selection is left where it is while the line is being
                ' changed.
                If oAEM1.editmode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If

                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE dr_side = 0 and JournalID = " & _myJournalID.ToString)
            Else
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0")

            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Net amount is quantity times rate, for example 4 at 25.00 gives 100.00. It is left unchanged
    ''' when the journal has no lines.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            txtNetAmt.Text = (txtQty.Value * txtBillRate.Value).ToString
        End If
    End Sub

    ''' <summary>
    ''' Header clicks report RowIndex -1 and are ignored. Otherwise the hidden hID of the clicked
    ''' row moves the navigator to that line, provided it is above 0.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            Dim curHID As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If curHID > 0 Then
                With Me.RecNavigator1
                    .GotoID(curHID)
                End With
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Either box losing focus recomputes the net amount, so txtNetAmt holds quantity times rate
    ''' before a save reads it.
    ''' </summary>
    Private Sub txtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.Validated, txtBillRate.Validated
        txtNetAmt.Text = (txtQty.Value * txtBillRate.Value).ToString
    End Sub

    ''' <summary>
    ''' F4 in the product name opens the item master as a modal dialog. The form is dimmed to 0.1
    ''' opacity meanwhile and restored afterwards.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim PrevScreenID As Integer = oOPTION1.ItemScreen
                With New frmItems1
                    .ShowDialog()
                    .Dispose()
                End With


                Me.Opacity = 1
                Me.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item master for the current line's item. With no lines, accID stays 0 and the
    ''' dialog opens without a preset item.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim accID As Integer = 0
        If obs.Count > 0 Then
            accID = obs.Current("itemID")
        Else
            accID = 0
        End If
        Try
            With New frmItems1
                If accID > 0 Then
                    .myItemid = accID
                End If
                .ShowDialog()
                .Dispose()
            End With
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Computes the customer's available due limit as limit N2 minus NetBalance, for example 50000
    ''' − 32000 = 18000, then marks the page open. If either query fails, IsPageOpen stays False and
    ''' BeforeAdd cancels every add. The item row for the current line is loaded either way.
    ''' </summary>
    Private Sub ItemConsumption_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            '''''-----------Duelimit Calculation--------
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString)
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString)
            lnAvailableLimit = lnDueLimit - lnPresentDue
            IsPageOpen = True


        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
        End If


    End Sub
    ''' <summary>
    ''' Finds the ledger row of a purchase batch for the item, then the customer's earlier
    ''' consumption of that item. It uses the current data when any exists, otherwise the
    ''' previous-year connection if one is configured.
    ''' </summary>
    Private Sub showPopUp()
        Try
            Dim hID As Integer = 0
            hID = oLookList1.lookList_CurrentPurchaseBatch(obs1.Current("hID"), myBatch, 3)
            obsItemLedger.DataSource = oSQL.openQuery("SELECT * FROM ItemLedgerForSalePurchaseGrid WHERE hID = " & hID.ToString, eConnString.BussinessOrData)
            Dim PcurrCount As Integer = 0
            Dim PprvCount As Integer = 0
            PcurrCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            Dim curr_hID As Integer = 0
            If PcurrCount > 0 Then
                curr_hID = oLookList1.lookList_CurrentSales(_myCustomerID, tmpItemID, 6)
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & curr_hID.ToString, eConnString.BussinessOrData)
            Else
                ' An empty ConnPreviousYear skips the previous-year lookup and leaves obsItemTran
                ' as it was.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    PprvCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)

                    If PprvCount > 0 Then
                        Dim co_Code As String = ""
                        co_Code = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        ' The previous-year lookup runs only when PreviousCompany yields a
                        ' three-character code.
                        If Len(co_Code.Trim) = 3 Then
                            curr_hID = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, co_Code, 6)
                            obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & curr_hID.ToString, oOPTION1.ConnPreviousYear)
                        End If
                    Else
                        obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", oOPTION1.ConnPreviousYear)
                    End If
                End If
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the stock item picker and returns its choice. On error the function returns its
    ''' default of 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim fItemList As New frmItemListsStockGrid
            With fItemList
                .ShowDialog()
                .Dispose()
            End With
            ShowItemList = fItemList.myChoice
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Function

    ''' <summary>
    ''' Shows the picker primed with the previous item and the journal date, and returns its choice
    ''' followed by the chosen quantity. On error the list is returned empty.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        ShowItemListArray = New ArrayList
        Try
            Dim fItemList As New frmItemListsStockGrid
            fItemList.myPrevItem = tmpPrevItem
            fItemList.myJournal_Dt = Me.myJournal_Dt
            With fItemList
                .ShowDialog()
                .Dispose()
            End With
            ShowItemListArray.Add(fItemList.myChoice)
            ShowItemListArray.Add(fItemList.myChoiceQty)
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Function

    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As Integer)
        Try
            Dim CurrCount As Integer = 0
            Dim PrvCount As Integer = 0
            CurrCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels when Shown has not completed or the grid already holds max_bill lines; for example,
    ''' a max_bill of 50 blocks the 51st. Neither check exits early, so tmpPrevItem is still updated
    ''' from the current line.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If Not IsPageOpen Then
                e.Cancel = True
            End If

            If DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If
            If obs.Count > 0 Then
                tmpPrevItem = obs.Current("ItemID")
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim fPurchase As New frmPurchaseMedicineWholesale
            Me.Opacity = 0.1
            With fPurchase
                .ShowDialog()
                .Dispose()
            End With
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the customer's item-specific idiscPercent from the first matching row, parsed with
    ''' Val, or 0 when no non-null value is set.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim tmpIDisc As Decimal = 0.0
        Try
            Using dtIDisc As DataTable = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL")
                If dtIDisc.Rows.Count > 0 Then
                    tmpIDisc = Val(dtIDisc.Rows(0)("idiscPercent").ToString)
                End If
            End Using
            Return tmpIDisc
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Function

    ''' <summary>
    ''' Trade discount falls back in three steps: the customer's rate for the item, then for the
    ''' item's manufacturer, then the customer's general trade_discount. The first non-null value
    ''' wins, otherwise the result is 0. For example, with no item rate and a manufacturer rate of
    ''' 5, the function returns 5 without reading trade_discount.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim tmpIDisc As Decimal = 0.0
        Try
            Dim blnIsDiscFound As Boolean = False
            Dim myIdisc As Object = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            ' Both a missing value and a value whose string form is empty (NULL) count as not
            ' found and move on to the manufacturer step.
            If IsNothing(myIdisc) Then
                tmpIDisc = 0.0
                blnIsDiscFound = False
            Else
                If Len(myIdisc.ToString) > 0 Then
                    blnIsDiscFound = True
                    tmpIDisc = CType(myIdisc, Decimal)
                End If
            End If
            If Not blnIsDiscFound Then
                ''mfg discount ''------------------
                Dim iMfgID As Integer = 0
                ' The manufacturer comes from the item's own record in Items.
                iMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)
                Using dtIDisc As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & iMfgID.ToString)
                    If dtIDisc.Rows.Count > 0 Then
                        blnIsDiscFound = True
                        tmpIDisc = Val(dtIDisc.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using

            End If


            If Not blnIsDiscFound Then
                ''general discount ''-----------------
                Using dtIDisc As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString)
                    If dtIDisc.Rows.Count > 0 Then
                        tmpIDisc = Val(dtIDisc.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using
            End If
            Return tmpIDisc
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same three-step fallback as TagTradeDiscount, over HiddenDiscPercent: item, then
    ''' manufacturer, then the customer's general Hidden_discount rate, otherwise 0.
    ''' </summary>
    Private Function TagHiddenDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim tmpIDisc As Decimal = 0.0
        Try
            Dim blnIsDiscFound As Boolean = False
            Dim myIdisc As Object = oSQL.Run.GetValue("SELECT HiddenDiscPercent FROM item_discount WHERE HiddenDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            If IsNothing(myIdisc) Then
                tmpIDisc = 0.0
                blnIsDiscFound = False
            Else
                If Len(myIdisc.ToString) > 0 Then
                    blnIsDiscFound = True
                    tmpIDisc = CType(myIdisc, Decimal)
                End If
            End If
            If Not blnIsDiscFound Then
                ''mfg discount ''------------------
                Dim iMfgID As Integer = 0
                iMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)
                Using dtIDisc As DataTable = oSQL.openQuery("SELECT HiddenDiscPercent FROM mfg_discount WHERE HiddenDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & iMfgID.ToString)
                    If dtIDisc.Rows.Count > 0 Then
                        blnIsDiscFound = True
                        tmpIDisc = Val(dtIDisc.Rows(0)("HiddenDiscPercent").ToString)
                    End If
                End Using

            End If


            If Not blnIsDiscFound Then
                ''general discount ''-----------------
                Using dtIDisc As DataTable = oSQL.openQuery("SELECT HiddenDiscPercent FROM Hidden_discount WHERE HiddenDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString)
                    If dtIDisc.Rows.Count > 0 Then
                        tmpIDisc = Val(dtIDisc.Rows(0)("HiddenDiscPercent").ToString)
                    End If
                End Using
            End If
            Return tmpIDisc
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Function

    ''' <summary>
    ''' Stops a delete when the journal has no lines, so OnDel always has a current row to read.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A quantity of zero or less sends focus back to the box. The event is not cancelled, so
    ''' validation still completes.
    ''' </summary>
    Private Sub txtQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            If txtQty.Value <= 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click opens the item ledger report for the current line's item over a period chosen
    ''' in DialogTo.Periodx. Opening value and opening quantity are the sums of prodval and
    ''' SignedSaleQty before the start date, passed with the period as report arguments. For
    ''' example, signed quantities of +10 and −4 before the start give an opening quantity of 6.
    ''' </summary>
    Private Sub btnItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button <> System.Windows.Forms.MouseButtons.Right Then
                Exit Sub
            End If
            If obs.Current("itemID") > 0 Then
                Dim dtFrm As New Date
                Dim dtTo As New Date
                DialogTo.Periodx(dtFrm, dtTo)

                Dim openingStockValue As Object = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & Dates.ToSaveSql(dtFrm))
                Dim OpeningStock As Decimal = 0
                ' A NULL sum, meaning no earlier entries, leaves the opening value at 0; the
                ' quantity check below works the same way.
                If openingStockValue IsNot Nothing Then
                    If openingStockValue.ToString.Length > 0 Then
                        OpeningStock = openingStockValue
                    End If
                End If
                Dim openingStockQtyValue As Object = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & Dates.ToSaveSql(dtFrm))
                Dim OpeningStockQty As Decimal = 0
                If openingStockQtyValue IsNot Nothing Then
                    If openingStockQtyValue.ToString.Length > 0 Then
                        OpeningStockQty = openingStockQtyValue
                    End If
                End If
                Dim argList As New ArrayList
                argList.Add(dtFrm)
                argList.Add(dtTo)
                argList.Add(OpeningStock)
                argList.Add(OpeningStockQty)

                Dim sArg As sCrystalAttribs
                sArg.SetDefault()
                sArg.WinTitle = "ITEMS LEDGER"
                sArg.DisplayGroupTree = False
                sArg.ShowGroupTreeButton = False
                ' The selection formula limits the report to this item and to journal dates from
                ' the start through the end of the period, both inclusive.
                HisabSAP.Reports.Preview("ReportItemsLedger.rpt",
                                        sArg,
                                        "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & Dates.ToSaveSql(dtFrm) &
                                        ") AND {ItemLedger.journal_dt} <= DateTime(" & Dates.ToSaveSql(dtTo) & ")",
                                        argList)
                Me.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub
End Class
End Namespace
