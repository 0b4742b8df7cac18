' Lets the user enter opening-stock lines for medicines, all filed under the single journal
' identified by JurOpenStockGUID. Load creates that journal row if it is missing and points
' RecNavigator1 at obs, filtered to the same journal. The DE handler fills the lookup combos and
' binds each entry control to a column of obs (the transaction line) or obs1 (the chosen item's
' master row). In add mode, OnAddEdit asks for an item and prefills batch, rates and expiry from
' its latest purchase, first in the current data and then in the previous year's data. BeforeSave
' checks the entry and cancels the save when a check fails.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.AllClassEn
Namespace HisabGST
Partial Public Class frmOpenStockMedicine
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Sets up the add/edit buttons, fills the combos, makes every binding and loads the grid of
    ''' existing lines. An exception is shown rather than rethrown, so a failure partway through
    ''' leaves the later bindings unmade.
    ''' </summary>
    Private Sub frmOpenStockMedicine_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .setTagInvert(btnItem)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)
            End With

            ' Both combos read ListMaster filtered by underGroupID. Setting SelectedIndex to -1
            ' makes each combo start with nothing chosen instead of its first row.
            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With

            With CboBin
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=4 and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With

            ' The journal id is fetched by a fixed journalGUID, restricted to the debit side
            ' (dr_side=1).
            lnJournalID = oSQL.Run.GetValue("SELECT hID FROM journal WHERE dr_side=1 AND journalGUID = 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d'")

            ' Decimal places come from oOPTION1. Both rate boxes use the amount precision, not the
            ' quantity precision.
            txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty

            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            txtTradeRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            ' Product name and the unit labels follow obs1, the item row, so they change only when
            ' a new item is loaded. All other fields follow obs.
            txtProductName.SetBind(obs1, "nm")

            txtBatch.SetBind(obs, "batch")

            txtQty.SetBind(obs, "qty")
            txtFree.SetBind(obs, "freeqty")
            txtTotQty.SetBind(obs, "totqty")
            TxtBoxMYr1.SetBind(obs, "expdt")

            txtBillRate.SetBind(obs, "billRate")
            lblUnit.SetBind(obs1, "UnitSymbol")

            txtSplDiscAmt.SetBind(obs, "SplDiscAmt")
            txtTaxAmt.SetBind(obs, "TaxAmt")
            txtTradeRate.SetBind(obs, "TradeRate")
            lblSaleUnit.SetBind(obs1, "SaleUnit")

            txtMrpAll.SetBind(obs, "mrpall")
            TxtTaxPercent.SetBind(obs, "TaxPercent")
            txtNetRate.SetBind(obs, "NetRate")
            txtNetAmt.SetBind(obs, "NetAmt")
            txtTaxableAmt.SetBind(obs, "TaxableAmt")
            txtPrate.SetBind(obs, "prate")

            ' The combos bind SelectedValue, so the stored TaxID and BinID are hID values, not the
            ' displayed names.
            cboTaxPercent.SetBind(obs, "TaxID", "SelectedValue")
            CboBin.SetBind(obs, "BinID", "SelectedValue")

            txtNCCDpercent.SetBind(obs, "NCCDPercent")
            txtNCCDAmt.SetBind(obs, "NCCDAmt")

            txtIDiscPer.SetBind(obs, "idiscPercent")
            txtTDiscPer.SetBind(obs, "TradeDiscPercent")
            txtTaxSuff.SetBind(obs, "cst_rt")
            txtGrossAmt.SetBind(obs, "gross_amt")

            txtCessPercent.SetBind(obs, "CessPercent")
            txtCessAmt.SetBind(obs, "CessAmt")
            txtAddlCessRt.SetBind(obs, "AddlCessRt")
            txtAddlCessAmt.SetBind(obs, "AddlCessAmt")

            ' The grid lists the ItemLedger rows of this journal. GoRowBottom moves it to the last
            ' row.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(JurOpenStockGUID))
            DataGridView1.GoRowBottom()

            RecNavigator1.DeRefresh()

            With DataGridView1
                .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The journal header must exist before the navigator filters on its GUID. AddToJournal runs
    ''' only when the count is zero, so repeated loads add no duplicate header.
    ''' </summary>
    Private Sub frmOpenStockMedicine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim lnCount As Integer = 0
            lnCount = oSQL.Run.GetCount("journal", "journalGUID", eConnString.BussinessOrData, "journalGUID =" & oLIB.Strings.ToSave(JurOpenStockGUID))
            If lnCount = 0 Then
                Call AddToJournal()
            End If

            With RecNavigator1
                .SetConnString()
                ' Navigation is limited to the opening-stock journal. SetPARENT attaches obs to
                ' ItemTran, keyed by hID.
                .TableParent.Filter = "journalGUID =" & oLIB.Strings.ToSave(JurOpenStockGUID)
                .SetPARENT(obs, "ItemTran", "hID")
            End With

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 60
            End With

            With DataGridView1.ColDisplay
                ' Captions and widths are matched by position to the four query columns. Width 0
                ' hides the hid column.
                .CaptionList = "Item, Quantity, Net Amount,hid"
                .WidthList = "175,80,95,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' The grid always shows two decimals, whatever the DecimalQty and DecimalAmt options
            ' say.
            DataGridView1.SetCellFormat("totQty", "n2")
            DataGridView1.SetCellFormat("netAmt", "n2")

            Panel3.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' After every mode change, total quantity and product name stay read-only. The name can
    ''' therefore only be set by the item search in OnAddEdit.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        txtTotQty.Enabled = False
        txtProductName.Enabled = False
        Panel3.Enabled = False
    End Sub

    ''' <summary>
    ''' In add mode this clears the name, defaults expiry to today plus DefaultExpiry days, asks for
    ''' an item and prefills from its last purchase. In both add and edit it refreshes
    ''' lnConversionRatio from obs1.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                txtProductName.Text = ""

                TxtBoxMYr1.Value = Now.AddDays(oOPTION1.DefaultExpiry)

                ' When the search returns Nothing, obs1 is not reloaded and keeps its earlier row.
                Dim lnSelectedID As Object = ZENVAREX.Dialogs.Search.ShowListed("items", "hID", "nm", "Item List", "is_ledger < 2")
                If lnSelectedID IsNot Nothing Then
                    obs1.DataSource = oSQL.openQuery("SELECT hID,nm,UnitSymbol,SaleUnit,ConversionRatio,TaxID,TaxPercent,nccd,cess,maintainBatch,SaleUnitID,PurchaseUnitID FROM ItemsList WHERE hID = " & lnSelectedID)

                    txtProductName.Text = obs1.Current("nm")
                    If obs1.Count > 0 Then
                        tagItems()
                    End If

                End If

                ' This counts debit-side purchase rows for lnItemID in the current data. When
                ' there are any, lookList_CurrentPurchaseItemGUID supplies the CurrentItemTran hID
                ' to copy from.
                Dim lnCurrentCount As Integer = ParamSql.OpenTable("SELECT COUNT(itemID) FROM CurrentItemTran WHERE dr_side=1 AND ItemID = @ItemID", oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, lnItemID)).Rows(0)(0)
                Dim lncount As Integer
                Dim lnItemTranID As Integer
                Dim lnbatch As String = ""
                If lnCurrentCount > 0 Then

                    lnItemTranID = oLookList1.lookList_CurrentPurchaseItemGUID(lnItemID, 6)

                    obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE hID =" & lnItemTranID.ToString)
                    If obsItemTran.Count > 0 Then
                        lnbatch = obsItemTran.Current("batch")
                    End If

                Else

                    ' With no current purchase, the previous year is tried, but only when a
                    ' connection string for it is configured. A row is looked up there only if
                    ' co_code1 is exactly three characters after trimming; otherwise lnItemTranID
                    ' stays at its default 0.
                    If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                        lncount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE dr_side=1 AND ItemID  = " & lnItemID.ToString, oOPTION1.ConnPreviousYear)
                        If lncount > 0 Then
                            Dim lnPreviousCompID As String = ""
                            lnPreviousCompID = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")

                            If Len(lnPreviousCompID.Trim) = 3 Then
                                lnItemTranID = oLookList1.lookList_PreviousYearPurchase(lnItemID, 6, lnPreviousCompID)
                            End If

                            obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE hID =" & lnItemTranID.ToString, oOPTION1.ConnPreviousYear)
                            If obsItemTran.Count > 0 Then
                                lnbatch = obsItemTran.Current("batch")
                            End If
                        Else
                            ' WHERE 1 = 0 yields an empty table with the expected columns.
                            ' obsItemTran.Count is then 0, and the batch falls back to ".".
                            obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear)
                        End If
                    Else
                        obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE 1 = 0")
                    End If

                End If

                If obsItemTran.Count > 0 Then
                    txtBatch.Text = lnbatch.Trim
                    txtBillRate.Text = obsItemTran.Current("BillRate")
                    txtTradeRate.Text = obsItemTran.Current("tradeRate")
                    txtMrpAll.Text = obsItemTran.Current("mrpall")
                    ' The previous trade discount is copied only when it is positive and the field
                    ' is still zero, so a value already entered is kept.
                    If CBool(obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0) Then
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    End If
                    ' A null expiry becomes oLIB.Dates.DateNull instead of being assigned as
                    ' DBNull.
                    TxtBoxMYr1.Value = IIf(IsDBNull(obsItemTran.Current("expdt")), oLIB.Dates.DateNull, obsItemTran.Current("expdt"))

                Else
                    txtBatch.Text = "."
                End If

                ' Every new line gets the fixed bin hID 78.
                CboBin.SelectedValue = 78

            End If

            If obs1.Count > 0 Then
                lnConversionRatio = obs1.Current("ConversionRatio")
            End If

            txtBatch.Focus()

            ' The special discount amount can be edited only when the TaxAfterDiscPurchase option
            ' is on.
            txtSplDiscAmt.Enabled = oOPTION1.TaxAfterDiscPurchase

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each check shows its own message, so one save attempt can raise several. Only the item-name
    ''' check sets lnFlag to True; every later check can only clear it.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim lnFlag As Boolean = False

            If txtBatch.Text.Trim = "" Then

                ' A blank batch becomes ".", the same placeholder OnAddEdit uses when no earlier
                ' purchase is found.
                txtBatch.Text = "."

            End If

            If txtProductName.Text = "" Then
                oLIB.Msg.Show("No item selected", Me.Text, , oLIB.Msg.eMsgIcon.StopIcon)
                lnFlag = False
            Else
                lnFlag = True
            End If

            If txtTotQty.Value = 0 Then

                oLIB.Msg.Show("Quantity blank", Me.Text, , oLIB.Msg.eMsgIcon.StopIcon)
                lnFlag = False
                txtQty.Select()
            End If

            If txtBillRate.Value = 0 Then

                oLIB.Msg.Show("Rate blank", Me.Text, , oLIB.Msg.eMsgIcon.StopIcon)
                lnFlag = False
                txtBillRate.Select()
            End If

            ' This sums the saleQty already recorded in BatchStock for tmpItemID under
            ' myReferance.
            Dim lnTotSaleQty As Object = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)

            If oAEM1.editmode And oAEM1.addmode = False Then
                ' In edit mode, stock is compared in base units, quantity × lnConversionRatio.
                ' Example: StockBeforeEdit 100, new quantity 8 and ratio 10 give 80; the reduction
                ' of 20 exceeds a sold total of 15, so the save is blocked.
                If StockBeforeEdit > (txtTotQty.Value * lnConversionRatio) Then
                    If (StockBeforeEdit - (txtTotQty.Value * lnConversionRatio)) > (lnTotSaleQty) Then

                        oLIB.Msg.Show("Adequete stock not available", Me.Text, , oLIB.Msg.eMsgIcon.StopIcon)
                        lnFlag = False
                        txtQty.Focus()
                    End If

                End If
            End If

            ' The save is cancelled whenever lnFlag ended False.
            e.Cancel = lnFlag = False

        Catch ex As Exception
            ' Any exception during the checks cancels the save.
            e.Cancel = True
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
