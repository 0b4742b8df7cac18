' Records the debit-side item lines of one journal, identified by myHguid, and keeps a grid of
' those lines in step with a record navigator. The oAEM1 mode events drive the flow. Add asks for
' an item through a picker, then seeds batch, rates, MRP and expiry from an earlier purchase of
' that item. BeforeSave validates the fields, and the insert or update stored procedure writes the
' row; the grid reloads and the typed HSN is written back to the item master. State is shared
' through fields: obs holds the current ItemTran row, obs1 the ItemsList row of its item, and
' lnItemID, lnConversionRatio, tmpHID and myReferance carry values between handlers. The caller
' must set myHguid, and myJournalID for inserts, before the form loads, because the navigator
' filter and every grid query are built from them.
Imports DevExpress.XtraEditors
Imports HisabSys.ZENVAREX
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports System.Math
Imports HisabGST.ModuleMain1
Imports HisabGST.HisabError
Imports HisabSys.Modul1
Imports System.Data.SqlClient
Namespace HisabGST
Public Class frmItemsProduction
    Inherits oFormBase
    ''' <summary>
    ''' obs is bound by RecNavigator1 to ItemTran rows of this journal, and obs1 holds the single
    ''' ItemsList row for the current line's item. obsItemTran holds the one earlier purchase row
    ''' whose values seed a new line.
    ''' </summary>
    Dim obs As New BindingSource, obs1 As New BindingSource, obsItemTran As New BindingSource
    Dim obsTotal As New BindingSource
    Dim oLookList1 As New oLookList
    ''' <summary>
    ''' hID of the ItemTran row used to seed a new line. BeforeAdd sets it to the current line, and
    ''' the lookups in OnAddEdit replace it when they find a purchase.
    ''' </summary>
    Dim tmpHID As Integer = 0
    Dim lnItemID As Integer = 0
    Dim lnNetTradeRate As Decimal = 0.0
    Dim lnConversionRatio As Decimal = 1
    ''' <summary>
    ''' Referance of the line being edited or deleted. BeforeEdit and BeforeDel fill it, and
    ''' BeforeDel uses it to find other rows that share the same referance.
    ''' </summary>
    Dim myReferance As String = ""
    ''' <summary>
    ''' Quantity shown when an edit starts, captured in BeforeEdit.
    ''' </summary>
    Dim StockBeforeEdit As Decimal = 0
    Dim TradeDiscBeforeChange As Decimal = 0
    Dim IDiscBeforeChange As Decimal = 0
    ''' <summary>
    ''' Both discount holders are reset to zero at the end of every add or edit setup.
    ''' </summary>
    Dim myTradeDisc As Decimal = 0.0
    Dim myItemDisc As Decimal = 0.0
    ''' <summary>
    ''' Journal GUID that filters the navigator and every grid query and is sent to both stored
    ''' procedures. It must be set before Load runs.
    ''' </summary>
    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myVendorID As Integer = 0


    ''' <summary>
    ''' One-time setup of the form: mode buttons, numeric precision, control bindings and the line
    ''' grid's look.
    ''' </summary>
    Private Sub frmItemsProduction_DE() Handles MyBase.DE

        Try
            ' Esc routes to btnExit, which closes the form; the delete and cancel handlers restore
            ' this after they run.
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .setTagInvert(btnItem)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)
            End With

            ' Both rate boxes use the configured amount decimals, and the quantity box below uses
            ' the quantity decimals.
            txtBillRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt
            txtTradeRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt
            ' Screen setting 2 hides the expiry entry; OnAddEdit then fills it with a fixed
            ' far-future date so the expiry checks in BeforeSave still pass.
            If oOPTION1.PurchaseDetailsScreen = 2 Then
                lblExpDt.Visible = False
                dtExpDt.Visible = False
                txtBatch.NextKey = eNextByTab.Single
            End If

            ' Product name, HSN and the unit labels come from the item row in obs1, while batch,
            ' quantity, expiry, rates and MRP come from the ItemTran row in obs.
            txtProductName.SetBind(obs1, "nm", False)
            txtBatch.SetBind(obs, "batch", False)
            txtQty.SetBind(obs, "qty", False)
            dtExpDt.SetBind(obs, "expdt", False)
            txtBillRate.SetBind(obs, "billRate", False)
            txtTradeRate.SetBind(obs, "TradeRate", False)
            txtMrpAll.SetBind(obs, "mrpall", False)
            txtHSN.SetBind(obs1, "hsn", False)
            lblUnit.SetBind(obs1, "UnitSymbol", False)
            lblSaleUnit.SetBind(obs1, "SaleUnit", False)

            txtQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty

            ' The grid is bound even when the journal has no lines yet, so its columns exist for the
            ' formats below. Rows come in hID order, so GoRowBottom lands on the newest.
            DataGridView1.DataSource = openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData, -100)
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With
            With DataGridView1.ColDisplay
                ' The hID column is kept at width 0, so it is hidden but still readable by
                ' CellContentClick and by the GoRow calls that match grid rows to navigator
                ' records.
                .CaptionList = "Item, Quantity, Net Amount,hID"
                .WidthList = "175,80,115,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                With .FillColor
                    .FillColor = Color.Pink
                    .FillColorA = Color.DarkGreen
                    .FillColorB = Color.Yellow
                    .FillColorC = Color.Firebrick
                End With
            End With
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Columns 1 and 2 are totQty and netAmt, shown with two decimals; column 0 is the item
            ' name.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView1.GoRowBottom()
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a wait form, which the Shown handler closes, then points the navigator at this
    ''' journal's lines.
    ''' </summary>
    Private Sub frmItemsProduction_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            SplashScreenManager1.ShowWaitForm()
            With RecNavigator1
                .SetConnString()
                ' Only debit-side rows of this journal are browsed, the same filter that every
                ' grid query uses, so the grid and the navigator list the same lines.
                .TableParent.Filter = "dr_side = 1 and journalGUID =" & oLIB.Strings.ToSave(_myHguid)
                ' Binds obs to ItemTran keyed by hID; the navigator's IdCur and GotoID work in
                ' these hID values.
                .SetPARENT(obs, "ItemTran", "hID")
            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The product name stays disabled in every mode, so an item can only be chosen through the
    ''' picker in OnAddEdit.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        txtProductName.Enabled = False
    End Sub

    ''' <summary>
    ''' Prepares the controls once add or edit mode starts. Add picks an item and seeds the fields
    ''' from an earlier purchase, and edit reloads the current line's item so its conversion ratio
    ''' is available to OnEditSave.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        If oAEM1.addmode Then
            ' Expiry default: screen setting 1, or any value other than 2, gives today plus
            ' DefaultExpiry days, so with 180 the date is six months ahead. Setting 2 stores a
            ' fixed far-future date and hides the field.
            dtExpDt.Value = Nothing
            If ModuleMain1.oOPTION1.PurchaseDetailsScreen = 1 Then
                dtExpDt.Value = Now.AddDays(oOPTION1.DefaultExpiry)
            ElseIf ModuleMain1.oOPTION1.PurchaseDetailsScreen = 2 Then
                dtExpDt.Value = New DateTime(2099, 1, 1)
                dtExpDt.Enabled = False
                lblExpDt.Visible = False
                dtExpDt.Visible = False
            Else
                dtExpDt.Value = Now.AddDays(oOPTION1.DefaultExpiry)
            End If
            ' Clears the batch and rates so nothing carries over from the last line before the
            ' seeding lookup runs.
            txtBatch.Text = ""
            txtBillRate.Text = 0
            txtTradeRate.Text = 0
            txtMrpAll.Text = 0
            Dim itmID As Integer = 0
            ' ShowItemList returns the chosen item hID, or 0 when nothing is chosen or the picker
            ' fails.
            itmID = ShowItemList()
            If itmID > 0 Then
                ' Loads the chosen item, then tagItems copies its HSN, conversion ratio and unit
                ' symbol into the form.
                obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & itmID.ToString(), -100)
                lnItemID = itmID
                tagItems()
            Else
                ' With no item chosen, obs1 gets a zero-row result with the same columns, so the
                ' bound controls stay valid while the add is cancelled.
                obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0", -100)
                lnItemID = 0
                Me.oAEM1.PerformCancel()
            End If
            Dim tmpBatch As String = ""
            Dim cnt As Integer = 0
            Dim cntYear As Integer = 0
            Dim cntPreviousYear As Integer = 0
            Dim lnPrevYearHid As Integer = 0
            ' Counts this item's debit-side rows in the current data whose EntryType is 'Purchase'
            ' or NULL; any match means there is a current-year purchase to copy from.
            cnt = Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran  WHERE (EntryType='Purchase' OR EntryType IS NULL) AND dr_side=1  AND ItemID = " & lnItemID.ToString())
            If cnt > 0 Then
                ' The look-list helper returns the hID of the earlier purchase row whose batch,
                ' rates, MRP and expiry become the defaults.
                tmpHID = oLookList1.lookList_CurrentPurchaseItemGUID(lnItemID, 6)
                obsItemTran.DataSource = openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE hID =" & tmpHID.ToString(), eConnString.BussinessOrData, -100)
                tmpBatch = obsItemTran.Current("batch")
            Else
                ' Without a current-year purchase, the previous-year database is consulted, but
                ' only when a connection string for it is configured.
                If Len(ModuleMain1.oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    cntPreviousYear = Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE dr_side=1 AND ItemID  = " & lnItemID.ToString, ModuleMain1.oOPTION1.ConnPreviousYear)
                    If cntPreviousYear > 0 Then
                        Dim tmp As String = ""
                        ' The company code must be exactly three characters after trimming.
                        ' Otherwise tmpHID keeps whatever value it already had, such as the hID
                        ' that BeforeAdd stored.
                        tmp = Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        If Len(tmp.Trim) = 3 Then
                            tmpHID = oLookList1.lookList_PreviousYearPurchase(lnItemID, 6, tmp)
                        End If
                        obsItemTran.DataSource = openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE hID =" & tmpHID.ToString(), ModuleMain1.oOPTION1.ConnPreviousYear, Nothing, -100)
                        tmpBatch = obsItemTran.Current("batch")
                    Else
                        ' A zero-row result with the same columns leaves obsItemTran.Count at 0,
                        ' so the defaults below fall back to the placeholder batch.
                        obsItemTran.DataSource = openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE 1 = 0", ModuleMain1.oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If
                Else
                    obsItemTran.DataSource = openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If
            End If
            ' When a source row exists, its batch, bill rate, trade rate, MRP and expiry are
            ' copied; a DBNull expiry becomes oLIB.Dates.DateNull. Otherwise the batch is set to
            ' ".", the same placeholder BeforeSave uses for a blank batch.
            If obsItemTran.Count > 0 Then
                txtBatch.Text = tmpBatch.Trim
                txtBillRate.Text = obsItemTran.Current("BillRate")
                txtTradeRate.Text = obsItemTran.Current("tradeRate")
                txtMrpAll.Text = obsItemTran.Current("mrpall")
                dtExpDt.Value = IIf(IsDBNull(obsItemTran.Current("expdt")), oLIB.Dates.DateNull, obsItemTran.Current("expdt"))

            Else
                txtBatch.Text = "."
            End If
            ' Focus goes to HSN because whatever is typed there is written back to the item master
            ' by UpdateItem after the save.
            txtHSN.Focus()
        End If
        ' Edit only: reloads the item for the current line so lnConversionRatio matches that item
        ' when OnEditSave computes @totSaleQty.
        If oAEM1.editmode And Not oAEM1.addmode Then
            obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString(), -100)
            lnConversionRatio = obs1.Current("ConversionRatio")
            txtBatch.Focus()
        End If
        myTradeDisc = 0
        myItemDisc = 0
    End Sub

    ''' <summary>
    ''' Runs before either save and cancels it when a check fails. The checks run in order: bill
    ''' rate above zero, trade rate above zero, expiry present, then expiry at least one month ahead
    ''' unless the user confirms.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim okSav As Boolean = False
            ' A blank batch is saved as "." rather than an empty string.
            If txtBatch.Text.Trim = "" Then
                txtBatch.Text = "."
            End If
            Dim stockCur As Object = Run.GetValue("Select sum(SignedSaleQty) FROM ItemTran " _
                                          & "WHERE itemID = " & lnItemID.ToString() _
                                          & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString())
            If Not txtBillRate.Value > 0 Then
                MessageBox.Show("Blank Rate")
                okSav = False
            ElseIf Not txtTradeRate.Value > 0 Then
                MessageBox.Show("Blank Trade Rate")
                okSav = False
            ElseIf dtExpDt.IsEmpty Then
                MessageBox.Show("Expiry Date Blank")
                okSav = False
                dtExpDt.Focus()
            ElseIf dtExpDt.Value < DateAdd(DateInterval.Month, 1, Today) Then
                Dim dlgRes As DialogResult
                dlgRes = MessageBox.Show(Me, "This is a short expiry material. Yet want to purchase?", "Expiry", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                If dlgRes = Windows.Forms.DialogResult.No Then
                    okSav = False
                    dtExpDt.Focus()
                Else
                    okSav = True
                End If
            Else
                okSav = True
            End If
            ' Cancel is set only when the chain above left okSav False; an exception shows an
            ' error and leaves Cancel as it was.
            e.Cancel = Not okSav
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The list comes from MkParam3Collection; after the call, its first entry is read as a
            ' success flag and its third as a message.
            Dim sParam As List(Of SqlParameter) = Paramertic.MkParam3Collection(100)
            Dim sJournalID As SqlParameter = Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim sJournalGUID As SqlParameter = Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim sItemID As SqlParameter = Paramertic.MkParam("@ItemID", SqlDbType.Int, lnItemID, ParameterDirection.Input)
            Dim sBarcodeID As SqlParameter = Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim sBatch As SqlParameter = Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString(), ParameterDirection.Input)
            Dim sMyBatch As SqlParameter = Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString(), ParameterDirection.Input)
            Dim sExpdt As SqlParameter
            ' An empty expiry is sent as SQL NULL; otherwise the date's long string form is sent.
            If dtExpDt.IsEmpty Then
                sExpdt = Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                sExpdt = Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim sQty As SqlParameter = Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim sFreeQty As SqlParameter = Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTotQty As SqlParameter = Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            ' Sale quantity equals purchase quantity times the item's conversion ratio: a quantity
            ' of 4 with a ratio of 12 sends 48.
            Dim sTotSaleQty As SqlParameter = Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtQty.Value * lnConversionRatio, ParameterDirection.Input)
            ' Both the sale unit and the bill unit take the item's unitID from obs1, so obs1 must
            ' hold the chosen item's row at this point.
            Dim sSaleUnitID As SqlParameter = Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("unitID").ToString(), ParameterDirection.Input)
            Dim sBillQty As SqlParameter = Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim sBillUnitID As SqlParameter = Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("unitID").ToString(), ParameterDirection.Input)
            Dim sBillRate As SqlParameter = Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sTaxRate As SqlParameter = Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sPrate As SqlParameter = Paramertic.MkParam("@prate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sMrpAll As SqlParameter = Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            Dim sMrpBeforeTax As SqlParameter = Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            Dim sIDiscPercent As SqlParameter = Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTradeDiscPercent As SqlParameter = Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sSplDiscAmt As SqlParameter = Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTaxID As SqlParameter = Paramertic.MkParam("@TaxID", SqlDbType.Int, 38, ParameterDirection.Input)
            Dim sTaxAfterDisc As SqlParameter = Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim sTaxonFree As SqlParameter = Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim sTaxPercent As SqlParameter = Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTaxAmt As SqlParameter = Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim scst_rt As SqlParameter = Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            ' Gross amount is quantity times bill rate: 4 at 12.50 gives 50.
            Dim sgross_amt As SqlParameter = Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtQty.Value * (txtBillRate.Value), ParameterDirection.Input)
            Dim sNCCDPercent As SqlParameter = Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sNCCDAmt As SqlParameter = Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sCessPercent As SqlParameter = Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTradeRate As SqlParameter = Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim sNetTradeRate As SqlParameter = Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sNetRate As SqlParameter = Paramertic.MkParam("@NetRate", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sPrevRate As SqlParameter = Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTaxableAmt As SqlParameter = Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sNetAmt As SqlParameter = Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim tmpBinID As SqlParameter = Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            ' dr_side 1 makes the new row match the navigator filter and the grid queries, so it
            ' appears in this form.
            Dim sdr_side As SqlParameter = Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim screate_user As SqlParameter = Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim sis_memo As SqlParameter = Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim sCessAmt As SqlParameter = Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sRemarks As SqlParameter = Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' Each new line gets a fresh GUID as its referance; BeforeDel later counts other rows
            ' that share it.
            Dim sReferance As SqlParameter = Paramertic.MkParam("@referance", SqlDbType.VarChar, DataMaster.GUIDs.GUID, ParameterDirection.Input)
            Dim sIsValid As SqlParameter = Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim sitemtype As SqlParameter = Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim sExcise As SqlParameter = Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sEDamt As SqlParameter = Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sAddlCessRt As SqlParameter = Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sAddlCessAmt As SqlParameter = Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            sParam.Add(sJournalID)
            sParam.Add(sJournalGUID)
            sParam.Add(sItemID)
            sParam.Add(sBarcodeID)
            sParam.Add(sBatch)
            sParam.Add(sMyBatch)
            sParam.Add(sExpdt)
            sParam.Add(sQty)
            sParam.Add(sFreeQty)
            sParam.Add(sTotQty)
            sParam.Add(sTotSaleQty)
            sParam.Add(sSaleUnitID)
            sParam.Add(sBillQty)
            sParam.Add(sBillUnitID)
            sParam.Add(sBillRate)
            sParam.Add(sTaxRate)
            sParam.Add(sPrate)
            sParam.Add(sMrpAll)
            sParam.Add(sMrpBeforeTax)
            sParam.Add(sIDiscPercent)
            sParam.Add(sTradeDiscPercent)
            sParam.Add(sSplDiscAmt)
            sParam.Add(sTaxID)
            sParam.Add(sTaxAfterDisc)
            sParam.Add(sTaxonFree)
            sParam.Add(sTaxPercent)
            sParam.Add(sTaxAmt)
            sParam.Add(scst_rt)
            sParam.Add(sgross_amt)
            sParam.Add(sNCCDPercent)
            sParam.Add(sNCCDAmt)
            sParam.Add(sCessPercent)
            sParam.Add(sTradeRate)
            sParam.Add(sNetTradeRate)
            sParam.Add(sNetRate)
            sParam.Add(sPrevRate)
            sParam.Add(sTaxableAmt)
            sParam.Add(sNetAmt)
            sParam.Add(tmpBinID)
            sParam.Add(sdr_side)
            sParam.Add(screate_user)
            sParam.Add(sis_memo)
            sParam.Add(sCessAmt)
            sParam.Add(sRemarks)
            sParam.Add(sReferance)
            sParam.Add(sIsValid)
            sParam.Add(sitemtype)
            sParam.Add(sExcise)
            sParam.Add(sEDamt)
            sParam.Add(sAddlCessRt)
            sParam.Add(sAddlCessAmt)
            Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, sParam, -100)

            ' When the stored procedure reports failure through the first list entry, the value of
            ' the third entry is shown to the user.
            If CType(sParam.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(sParam.Item(2).Value.ToString())
            End If
            ' Rows come back in hID order, so GoRowBottom selects the line just inserted.
            DataGridView1.DataSource = openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData, -100)
            DataGridView1.GoRowBottom()
            ' Writes the HSN typed on the form back to the chosen item's master record.
            UpdateItem(lnItemID)
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the current line through usp_UpdateItemTran, keyed by its hID. It keeps the row's
    ''' item and existing referance, and records the editing user.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim sParam As List(Of SqlParameter) = Paramertic.MkParam3Collection(100)
            Dim shID As SqlParameter = Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim sJournalGUID As SqlParameter = Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim sItemID As SqlParameter = Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            Dim sBarcodeID As SqlParameter = Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim sBatch As SqlParameter = Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString(), ParameterDirection.Input)
            Dim sMyBatch As SqlParameter = Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString(), ParameterDirection.Input)
            Dim sExpdt As SqlParameter
            If dtExpDt.IsEmpty Then
                sExpdt = Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                sExpdt = Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim sQty As SqlParameter = Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim sFreeQty As SqlParameter = Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTotQty As SqlParameter = Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            ' Uses the ratio reloaded for this row's item in OnAddEdit: a quantity of 3 with a
            ' ratio of 10 sends 30.
            Dim sTotSaleQty As SqlParameter = Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtQty.Value * lnConversionRatio, ParameterDirection.Input)
            Dim sSaleUnitID As SqlParameter = Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("unitID").ToString(), ParameterDirection.Input)
            Dim sBillQty As SqlParameter = Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim sBillUnitID As SqlParameter = Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("unitID").ToString(), ParameterDirection.Input)
            Dim sBillRate As SqlParameter = Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sTaxRate As SqlParameter = Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sPrate As SqlParameter = Paramertic.MkParam("@prate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sMrpAll As SqlParameter = Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            Dim sMrpBeforeTax As SqlParameter = Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            Dim sIDiscPercent As SqlParameter = Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTradeDiscPercent As SqlParameter = Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sSplDiscAmt As SqlParameter = Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTaxID As SqlParameter = Paramertic.MkParam("@TaxID", SqlDbType.Int, 38, ParameterDirection.Input)
            Dim sTaxAfterDisc As SqlParameter = Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim sTaxonFree As SqlParameter = Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim sTaxPercent As SqlParameter = Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTaxAmt As SqlParameter = Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim scst_rt As SqlParameter = Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sgross_amt As SqlParameter = Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtQty.Value * (txtBillRate.Value), ParameterDirection.Input)
            Dim sNCCDPercent As SqlParameter = Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sNCCDAmt As SqlParameter = Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sCessPercent As SqlParameter = Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sTradeRate As SqlParameter = Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            ' Unlike the insert, the update fills the net trade rate, net rate and previous rate
            ' with the bill rate. Taxable and net amounts are sent as quantity times bill rate, so
            ' 3 at 20 sends 60 for each.
            Dim sNetTradeRate As SqlParameter = Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sNetRate As SqlParameter = Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sPrevRate As SqlParameter = Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim sTaxableAmt As SqlParameter = Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, txtQty.Value * txtBillRate.Value, ParameterDirection.Input)
            Dim sNetAmt As SqlParameter = Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtQty.Value * txtBillRate.Value, ParameterDirection.Input)
            Dim tmpBinID As SqlParameter = Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim sdr_side As SqlParameter = Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim sedit_user As SqlParameter = Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim sis_memo As SqlParameter = Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim sCessAmt As SqlParameter = Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sRemarks As SqlParameter = Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' The row's existing referance is kept, so links made through it survive the edit.
            Dim sReferance As SqlParameter = Paramertic.MkParam("@referance", SqlDbType.VarChar, obs.Current("referance").ToString(), ParameterDirection.Input)
            Dim sIsValid As SqlParameter = Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim sitemtype As SqlParameter = Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim sAddlCessRt As SqlParameter = Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sAddlCessAmt As SqlParameter = Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            sParam.Add(shID)
            sParam.Add(sJournalGUID)
            sParam.Add(sItemID)
            sParam.Add(sBarcodeID)
            sParam.Add(sBatch)
            sParam.Add(sMyBatch)
            sParam.Add(sExpdt)
            sParam.Add(sQty)
            sParam.Add(sFreeQty)
            sParam.Add(sTotQty)
            sParam.Add(sTotSaleQty)
            sParam.Add(sSaleUnitID)
            sParam.Add(sBillQty)
            sParam.Add(sBillUnitID)
            sParam.Add(sBillRate)
            sParam.Add(sTaxRate)
            sParam.Add(sPrate)
            sParam.Add(sMrpAll)
            sParam.Add(sMrpBeforeTax)
            sParam.Add(sIDiscPercent)
            sParam.Add(sTradeDiscPercent)
            sParam.Add(sSplDiscAmt)
            sParam.Add(sTaxID)
            sParam.Add(sTaxAfterDisc)
            sParam.Add(sTaxonFree)
            sParam.Add(sTaxPercent)
            sParam.Add(sTaxAmt)
            sParam.Add(scst_rt)
            sParam.Add(sgross_amt)
            sParam.Add(sNCCDPercent)
            sParam.Add(sNCCDAmt)
            sParam.Add(sCessPercent)
            sParam.Add(sTradeRate)
            sParam.Add(sNetTradeRate)
            sParam.Add(sNetRate)
            sParam.Add(sPrevRate)
            sParam.Add(sTaxableAmt)
            sParam.Add(sNetAmt)
            sParam.Add(tmpBinID)
            sParam.Add(sdr_side)
            sParam.Add(sedit_user)
            sParam.Add(sis_memo)
            sParam.Add(sCessAmt)
            sParam.Add(sRemarks)
            sParam.Add(sReferance)
            sParam.Add(sIsValid)
            sParam.Add(sitemtype)
            sParam.Add(sAddlCessRt)
            sParam.Add(sAddlCessAmt)
            Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, sParam, -100)

            ' Same result check as the insert: a false first entry shows the third entry's value.
            If CType(sParam.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(sParam.Item(2).Value.ToString())
            End If
            DataGridView1.DataSource = openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData, -100)
            ' Reselects the edited row in the reloaded grid using the navigator's current hID.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            ' Writes the HSN back for the item of the edited row.
            UpdateItem(obs.Current("ItemID"))
            btnAdd.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks the delete when there is no row, or when another ItemTran row for the same item
    ''' shares this row's referance. For example, one such row gives a count of 1, which cancels the
    ''' delete with "Live transaction present".
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
        Else
            ' Refreshes myReferance from the database for the row being deleted.
            myReferance = Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString())
            Dim countRef As Object = Run.GetValue("SELECT count(referance) FROM ItemTran WHERE hID <> " _
                                                   & obs.Current("hID").ToString() _
                                                   & " AND itemID = " & obs1.Current("hID").ToString() _
                                                   & " AND referance = " & oLIB.Strings.ToSave(myReferance), eConnString.BussinessOrData)
            ' Run.GetValue can return Nothing, so the count is compared only when a value came
            ' back.
            If countRef IsNot Nothing Then
                If countRef > 0 Then
                    MessageBox.Show("Live transaction present")
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation with oLIB.Msg. Yes deletes the ItemTran row by its numeric hID, and No
    ''' cancels through e.Cancel. The grid reloads and Esc handling is restored either way.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        oLIB.Msg.FontSize = 12
        oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
        If oLIB.Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
            Dim tbl As String = "ItemTran"
            ' GetExpr builds the WHERE expression for hID as a numeric value.
            Dim exr As String = oLIB.GetExpr("hID", obs.Current("hID").ToString(), eDataType.Numeric)
            Run.DeleteCommand(tbl, exr, eConnString.BussinessOrData)
        Else
            e.Cancel = True
        End If
        DataGridView1.DataSource = openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData, -100)
        Me.CancelButton = btnExit
        oAEM1.CancelByEsc = True
        btnDelete.Select()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies HSN, conversion ratio and unit symbol from obs1 into the form; obs1 must already hold
    ''' a row, as it does after the add path loads the chosen item.
    ''' </summary>
    Private Sub tagItems()
        Try
            txtHSN.Text = obs1.Current("hsn").ToString()
            ' This ratio is the one the insert multiplies into @totSaleQty.
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("UnitSymbol").ToString()
            Dim g1 As Object
            If obs.Count > 0 Then
                g1 = Run.GetValue("SELECT TOP(1) prate FROM ItemLedgerForSalePurchaseGrid WHERE entryScreen = 'Purchase' AND ItemID = " & obs.Current("hID").ToString() & " ORDER BY journal_dt DESC")
            Else
                g1 = Nothing
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After each move, reloads the item row so the fields bound to obs1 (product name, HSN, units)
    ''' follow the current line. When the journal has no lines, a zero-row result keeps those
    ''' bindings valid.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation_1(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString(), -100)
                ' Outside edit mode the grid selection follows the navigator by hID; during an
                ' edit the grid is left where it is.
                If Not oAEM1.editmode Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If
            Else
                obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a grid cell moves the navigator to that row's hID, read from the hidden column;
    ''' header clicks give a row index of -1 and are ignored.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim id As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If id > 0 Then
                With RecNavigator1
                    .GotoID(id)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing N in the bill rate box moves focus to the trade rate. When quantity and bill rate
    ''' are both positive the trade rate is zeroed; otherwise the bill rate itself is zeroed.
    ''' </summary>
    Private Sub txtBillRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                txtTradeRate.Focus()
                If txtQty.Value > 0 And txtBillRate.Value > 0 Then

                    txtTradeRate.Text = 0
                Else
                    txtBillRate.Text = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' F4 dims the form to 10% opacity while the item master dialog is open when ItemScreen is 1.
    ''' For other ItemScreen values nothing opens, and opacity is restored either way.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Select Case oOPTION1.ItemScreen
                    Case 1
                        Dim winItem As New frmItems1()
                        winItem.ShowDialog()
                        winItem.Dispose()
                        winItem = Nothing
                End Select
                Me.Opacity = 1
                Me.Activate()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the item master on the current line's item when the journal has lines; with no lines,
    ''' myItemid is left unset.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles btnItem.Click
        Dim id As Integer = 0
        If obs.Count > 0 Then
            id = obs.Current("itemID")
        Else
            id = 0
        End If
        Try

            Dim fo As New frmItems1
            If id > 0 Then
                fo.myItemid = id
            End If
            fo.ShowDialog()
            fo.Dispose()
            fo = Nothing
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After a cancel, Esc again closes the form through btnExit, and focus returns to Add.
    ''' </summary>
    Private Sub oAEM1_AfterReadyDataOnCancel() Handles oAEM1.AfterReadyDataOnCancel
        Try
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            btnAdd.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item picker in "Purchase" entry mode and returns its myChoice, read after Dispose.
    ''' If an exception occurs, the function returns the Integer default 0, which OnAddEdit treats
    ''' as no item chosen.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim lstForm As New frmItemListGrid()
            lstForm.myEntryMode = "Purchase"
            lstForm.ShowDialog()
            lstForm.Dispose()
            Return lstForm.myChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Closes the wait form opened in Load, then loads the item row for whichever line the
    ''' navigator selected first, or a zero-row result when there are none.
    ''' </summary>
    Private Sub frmItemsProduction_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SplashScreenManager1.CloseWaitForm()
        If obs.Count > 0 Then
            obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString(), -100)
        Else
            obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0", -100)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the navigator and cancels the edit if there is no row. Otherwise it loads the
    ''' row's item and records its item ID, quantity and referance for the edit and save handlers.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            RecNavigator1.DeRefresh()
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                obs1.DataSource = openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & obs.Current("ItemID").ToString(), -100)
                lblUnit.Text = obs1.Current("UnitSymbol")
                lnItemID = obs.Current("itemID")
                StockBeforeEdit = txtQty.Value
                myReferance = obs.Current("referance").ToString()

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets items.hsn to the trimmed HSN text for the given item hID. Errors are shown as a message
    ''' and stack trace and are not rethrown, so the calling save handler carries on.
    ''' </summary>
    Private Sub UpdateItem(ByVal tmpItemID As Integer)
        Dim sUp As New sUpdateSQL
        sUp.TABLEc = "items"
        sUp.SETc = oLIB.GetExpr("hsn", txtHSN.Text.ToString.Trim(), eDataType.Strings)
        sUp.WHEREc = "hID = " & tmpItemID.ToString()
        Try
            DataMaster.oSQL.Run.UpdateCommand(sUp.GetSql)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
        Finally

        End Try
        Try
            DataMaster.oSQL.Run.UpdateCommand(sUp.GetSql)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Returns the item-level discount percent for a vendor and item from item_discount. A count of
    ''' rows with a non-null percent runs first, and the percent is read only when that count is
    ''' above zero. For example, a stored 2.5 for that vendor and item returns 2.5; no row, or an
    ''' error, returns 0.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myVendorID As Integer, ByVal myitemID As Integer) As Decimal
        Try
            Dim returnDisc As Decimal = 0.0
            Dim tmpDisc As Decimal = 0.0
            Dim discExistCount As Object
            discExistCount = Run.GetValue("SELECT count(vendorid) FROM item_discount WHERE vendorid= " & myVendorID.ToString() _
                                          & " AND itemID = " & myitemID.ToString() _
                                          & " AND (idiscPercent is not null)", eConnString.BussinessOrData)
            If discExistCount IsNot Nothing Then
                If discExistCount > 0 Then
                    tmpDisc = Run.GetValue("SELECT idiscPercent FROM item_discount WHERE vendorid= " & myVendorID.ToString() _
                                            & " AND itemID = " & myitemID.ToString(), eConnString.BussinessOrData)
                    returnDisc = tmpDisc
                End If
            End If
            Return returnDisc
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a trade discount percent by precedence. It first looks up the item's manufacturer,
    ''' then a vendor-and-manufacturer row in mfg_discount; if none exists, it looks for a
    ''' vendor-wide row in trade_discount. If neither exists, or an error occurs, the result is 0.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myVendorID As Integer, ByVal myitemID As Integer) As Decimal
        Try
            Dim returnDisc As Decimal = 0.0
            Dim tmpDisc As Decimal = 0.0
            Dim discExistCount As Object
            Dim mymfgid As Integer = 0
            mymfgid = Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString(), eConnString.BussinessOrData)
            discExistCount = Run.GetValue("SELECT count(vendorid) FROM mfg_discount WHERE vendorid= " & myVendorID.ToString() _
                                           & " AND mfgID = " & mymfgid.ToString(), eConnString.BussinessOrData)
            If discExistCount IsNot Nothing Then
                If discExistCount > 0 Then
                    tmpDisc = Run.GetValue("SELECT TradeDiscPercent FROM mfg_discount WHERE vendorid= " & myVendorID.ToString() _
                                         & " AND mfgID = " & mymfgid.ToString(), eConnString.BussinessOrData)
                    returnDisc = tmpDisc
                Else
                    'mfg discount not set so try to see vendor_discount
                    Dim vendorDiscCount As Object
                    vendorDiscCount = Run.GetValue("SELECT count(vendorid) FROM trade_discount WHERE vendorid= " & myVendorID.ToString(), eConnString.BussinessOrData)
                    If vendorDiscCount IsNot Nothing Then
                        If vendorDiscCount > 0 Then
                            tmpDisc = Run.GetValue("SELECT TradeDiscPercent FROM trade_discount WHERE vendorid= " & myVendorID.ToString(), eConnString.BussinessOrData)
                            returnDisc = tmpDisc
                        End If
                    End If
                End If
            End If

            Return returnDisc
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' A right-click on btnItem previews the ledger report for the current line's item over a
    ''' period chosen in a dialog. Opening value and quantity are the sums of prodval and
    ''' SignedSaleQty before the period start: earlier movements of +10 and -4 give an opening
    ''' quantity of 6.
    ''' </summary>
    Private Sub btnItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If obs.Current("itemID") > 0 Then
                    Dim d1 As Date
                    Dim d2 As Date
                    DialogTo.Periodx(d1, d2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)
                    Dim qtyStk As Decimal = 0.0
                    Dim valStk As Decimal = 0.0
                    Dim result1 As Object = Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString() & " AND journal_dt < " & oLIB.Dates.ToSaveSql(d1))
                    If result1 IsNot Nothing Then
                        ' A SUM over no rows comes back empty, and the length check leaves the
                        ' opening figure at 0 in that case.
                        If result1.ToString().Length > 0 Then
                            valStk = CDec(result1)
                        End If
                    End If
                    Dim result2 As Object = Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString() & " AND journal_dt < " & oLIB.Dates.ToSaveSql(d1))
                    If result2 IsNot Nothing Then
                        If result2.ToString().Length > 0 Then
                            qtyStk = CDec(result2)
                        End If
                    End If
                    ' The report receives its parameters in this order: period start, period end,
                    ' opening value, opening quantity.
                    Dim lst As New ArrayList
                    lst.Add(d1)
                    lst.Add(d2)
                    lst.Add(valStk)
                    lst.Add(qtyStk)
                    Dim oCrystalAttribs As sCrystalAttribs
                    oCrystalAttribs.SetDefault()
                    oCrystalAttribs.WinTitle = "ITEMS LEDGER"
                    oCrystalAttribs.DisplayGroupTree = False
                    oCrystalAttribs.ShowGroupTreeButton = False
                    ' The selection formula limits the ledger to this item and to the chosen
                    ' period, inclusive at both ends.
                    HisabSAP.Reports.Preview("ReportItemsLedger.rpt", oCrystalAttribs, "{ItemLedger.itemID} = " & obs.Current("itemID").ToString() _
                                    & " AND {ItemLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(d1) _
                                    & ") AND {ItemLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(d2) & ")", lst, Nothing)

                    Me.Focus()

                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Before add mode starts, remembers the current line's item and hID. The hID remains the seed
    ''' row if the previous-year lookup in OnAddEdit does not replace it.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If obs.Count > 0 Then
                lnItemID = obs.Current("ItemID")
                tmpHID = obs.Current("hID")
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
