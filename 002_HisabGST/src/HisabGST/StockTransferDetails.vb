' Runs a dialog for adding, editing and deleting the item lines of one stock-transfer journal,
' identified by myHguid. Records come from ItemTran through RecNavigator1 into obs, and obs1 holds
' the ItemsList row of the item in use so that its unit and conversion ratio can be read. When a
' line is added, the user picks an item from a stock list and then a batch reference, and the
' quantity is filled in from BatchStock. BeforeSave checks that quantity against the remaining
' batch stock, using myReferance and StockBeforeEdit, which OnAddEdit or BeforeEdit must set
' first. fillvalue then copies the entries into the form-level fields. The grid lists the
' journal's lines and moves the navigator when a row is clicked.
Option Explicit On
Imports HisabSys
Imports HisabGSTES
Imports HisabGST.HisabError
Namespace HisabGST
Public Class StockTransferDetails

#Region "Global Level Declaration of Variables"
    ''' <summary>
    ''' obs holds the journal's ItemTran records (attached in Load), obs1 the current item's
    ''' ItemsList row, obsItemledger the latest inward ledger row for the chosen reference, and
    ''' obsPreviousPurchase an empty result with the column layout of CurrentItemTran.
    ''' </summary>
    Dim obs, obs1, obsItemledger, obsPreviousPurchase As New BindingSource
    Dim oLookList1 As New oLookList
    ''' <summary>
    ''' Filters both the navigator and the grid to this journal's lines, and fillvalue copies it
    ''' into lsjournalGUID.
    ''' </summary>
    Property myHguid As String = ""
    ''' <summary>
    ''' fillvalue copies this into lsJournalhGUID.
    ''' </summary>
    Property myJHguid As String = ""
    Property myPreparedBy As String = ""
    Property myToLocation As String = ""
    Property myFromLocation As String = ""
    ''' <summary>
    ''' Batch-stock reference that BeforeSave sums saleQty over. OnAddEdit sets it from the lookup
    ''' when adding, and BeforeEdit reads it from the ItemTran row when editing.
    ''' </summary>
    Dim myReferance As String = ""
    ''' <summary>
    ''' billqty of the record when editing began, so that BeforeSave checks only the increase
    ''' against stock.
    ''' </summary>
    Dim StockBeforeEdit As Decimal = 0D
    Dim lsJournalhGUID, lsjournalGUID, lsItemGUID As String
    Dim lsbarcodeID As String = "", lsbatch As String = "", lsmybatch As String = ""
    Dim ldexpdt As DateTime
    Dim lnqty, lnfreeqty, lntotqty, lnTotSaleQty As Decimal
    ''' <summary>
    ''' Default sale unit until tagItems or fillvalue reads the item's own unit.
    ''' </summary>
    Dim lsSaleUnitGUID As String = oOPTION1.DefaultUnit
    Dim lnbillqty As Decimal
    Dim lsbillUnitGuid As String
    Dim lnbillRate, lnTaxRate, lnprate, lnmrpall, lnmrpbeforetax, lnidiscPercent, lnTradeDiscPercent, lnSplDiscAmt As Decimal
    Dim lsTaxGUID As String = ""
    Dim lnTaxAfterDisc, lnTaxonFree As Boolean
    Dim lnTaxPercent As Decimal = 0D, lnTaxAmt As Decimal
    Dim lncst_rt As Decimal
    Dim lngross_amt, lnExcise, EDamt As Decimal
    Dim lnTaxSuff As Decimal
    Dim lnTradeRate As Decimal = 0D
    Dim lnNetTradeRate As Decimal = 0D
    Dim lnNetRate As Decimal
    Dim lnPrevRate As Decimal = 0D
    Dim lnNetAmt As Decimal
    Dim lsBinGUID As String
    Dim lnDr_side, lncreate_user As Integer
    ''' <summary>
    ''' Starts at 1 until tagItems or fillvalue reads the item's ratio.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1D
    Dim lnTotProfit As Decimal = 0D
#End Region

    ''' <summary>
    ''' Sets up the form. It applies role rights to the buttons, loads the item combo and binds the
    ''' entry controls. obs1 is opened with WHERE 1 = 0 so that lblUnit's SaleUnit binding has a
    ''' schema before any item is chosen.
    ''' </summary>
    Private Sub StockTransferDetails_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)
            End With

            btnAdd.Enabled = LocalUsrRole.AddSales
            btnEdit.Enabled = LocalUsrRole.EditSales
            btnDelete.Enabled = LocalUsrRole.DeleteSales

            With cboItem
                .DataSource = oSQL.openQuery("select nm,itemGUID from ItemsList ORDER BY nm")
                .DisplayMember = "nm"
                .ValueMember = "itemGUID"
                .SelectedIndex = -1
            End With

            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)

            txtTotSaleQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty

            cboItem.SetBind(obs, "itemGUID", "SelectedValue", False)
            txtBatch.SetBind(obs, "batch", False)
            txtMyBatch.SetBind(obs, "mybatch", False)
            txtTotSaleQty.SetBind(obs, "TotSaleQty", False)
            lblUnit.SetBind(obs1, "SaleUnit", False)
            txtRemarks.SetBind(obs, "remarks", False)

            If obs.Count > 0 Then
                ' Lists only this journal's lines. The hID column is kept so that CellClick and
                ' GoRow can match grid rows to records.
                DataGridView1.DataSource = oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(myHguid) & " ORDER BY hID")
            Else
                DataGridView1.DataSource = oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0")
            End If
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
            End With
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity, Net Amount,hID"
                ' A width of 0 hides hID while keeping its value readable.
                .WidthList = "175,80,115,0"
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30


            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"

            ' Loads only the column layout; no rows are read here.
            obsPreviousPurchase.DataSource = oSQL.openQuery("SELECT journal_dt,Party,voucher_id,RTRIM(batch) AS Batch,prate,mrpall,TradeRate,journalGUID FROM CurrentItemTran WHERE 1=0")

            DataGridView1.GoRowBottom()
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub StockTransferDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()
                ' Limits the parent table to this journal before obs is attached, so navigation
                ' covers only its lines.
                .TableParent.Filter = "journalGUID =" & oLIB.Strings.ToSave(myHguid)
                .SetPARENT(obs, "ItemTran", "hID")
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After every mode change, item and batch cannot be typed. They come only from the pickers in
    ''' OnAddEdit.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            txtBatch.Enabled = False
            cboItem.Enabled = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In add mode, ShowItemList returns the chosen item's hID, and 0 or less cancels the add. The
    ''' item's row is loaded into obs1, and a batch reference is then picked from the batches that
    ''' still hold stock. Its newest inward ledger row supplies the batch, and the quantity defaults
    ''' to all remaining stock for that reference.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                Dim myitemGUid As String = ""
                myReferance = ""
                Dim lnID As Integer = 0
                lnID = ShowItemList()

                If lnID > 0 Then
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & lnID, -100)
                    myitemGUid = obs1.Current("itemGUID")
                    tagItems()
                Else
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    myitemGUid = ""
                    oAEM1.PerformCancel()
                    Exit Sub
                End If
                cboItem.SelectedValue = myitemGUid
                cboItem.Refresh()
                Dim mybatch As String = ""

                Dim ObatchCount
                ' Counts the item's batches with SaleQty above 0. With none, the add is cancelled.
                ObatchCount = oSQL.Run.GetValue("SELECT count(batch) FROM BatchStock WHERE SaleQty>0 AND ItemGUID = " & oLIB.Strings.ToSave(myitemGUid))
                If ObatchCount > 0 Then
                    myReferance = oLookList1.lookList_BatchStockRetailDetails(obs1.Current("itemGUID"))
                Else
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    btnAdd.Select()
                End If

                ' TOP(1) with journal_dt DESC takes the most recent dr_side = 1 entry for the
                ' reference.
                obsItemledger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " ORDER BY journal_dt DESC")
                If obsItemledger.Count > 0 Then
                    mybatch = obsItemledger.Current("batch")

                    If Len(mybatch) > 0 Then
                        txtBatch.Text = mybatch
                        txtMyBatch.Text = mybatch
                        ' Pre-fills the quantity with the full remaining stock, for example 40
                        ' when two rows hold 25 and 15.
                        txtTotSaleQty.Text = oSQL.Run.GetValue("SELECT SUM(saleQty) FROM BatchStock WHERE referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemguid =" & oLIB.Strings.ToSave(myitemGUid))
                    Else
                        ' A blank batch is shown as ".".
                        txtBatch.Text = "."
                    End If
                End If
                txtTotSaleQty.Focus()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks are applied in order: add-mode stock, then edit-mode stock, then item selection. The
    ''' first failure shows its message and focuses the field. fillvalue runs only when all checks
    ''' pass.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim mysave As Boolean = False
            Dim ObatchCount As Object
            ' Remaining stock for the reference and item, summed over BatchStock rows.
            ObatchCount = oSQL.Run.GetValue("SELECT SUM(saleQty) FROM BatchStock WHERE referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemguid =" & oLIB.Strings.ToSave(cboItem.SelectedValue).ToString)
            If txtTotSaleQty.Value > ObatchCount And oAEM1.addmode Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                mysave = False
                txtTotSaleQty.Focus()
            ElseIf (txtTotSaleQty.Value - StockBeforeEdit) > ObatchCount And oAEM1.editmode Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                mysave = False
                txtTotSaleQty.Focus()
            ElseIf cboItem.SelectedIndex = -1 Then
                oLIB.Msg.Show("No item selected", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                mysave = False
                cboItem.Focus()
            Else
                fillvalue()
                mysave = True
            End If
            ' Cancels the save unless one branch set mysave. An exception before this line cancels
            ' the save in the Catch.
            e.Cancel = Not mysave
        Catch ex As Exception
            clsCommon.ShowError(ex)
            e.Cancel = True
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

    End Sub

    ''' <summary>
    ''' Refuses editing without the EditSales right or when there is no record. It also captures the
    ''' quantity and reference that BeforeSave compares against.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If Not LocalUsrRole.EditSales Then
            MessageBox.Show("You are not authorised to edit sales")
            e.Cancel = True
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                StockBeforeEdit = CDec(obs.Current("billqty"))
                ' Reads the saved reference so the stock sum in BeforeSave uses the same batch
                ' stock.
                myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

    End Sub

    ''' <summary>
    ''' Refuses deleting without the DeleteSales right or when there is no record.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If Not LocalUsrRole.DeleteSales Then
            MessageBox.Show("You are not authorised to delete sales")
            e.Cancel = True
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation. A Yes deletes the ItemTran row with the current hGUID, and a No
    ''' cancels. The grid is reloaded either way.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            Dim tname, expr As String
            If oLIB.Msg.Show("Want to delete this record ?", "Items", _
                              oLIB.Msg.eMsgBtns.YesNo, _
                              oLIB.Msg.eMsgIcon.Question, _
                              oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then

                tname = "ItemTran" : expr = oLIB.GetExpr("hGUID", obs.Current("hGUID").ToString)
                oSQL.Run.DeleteCommand(tname, expr)
            Else
                e.Cancel = True
            End If

            DataGridView1.DataSource = oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(myHguid) & " ORDER BY hID")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the item, bin, conversion ratio and sale unit from obs1's current row into the
    ''' form-level fields. obs1 must already hold the item's row, or the error is shown.
    ''' </summary>
    Private Sub tagItems()
        Try
            lsItemGUID = cboItem.SelectedValue
            lsBinGUID = obs1.Current("BinGUID")
            lnConversionRatio = obs1.Current("ConversionRatio")
            lsSaleUnitGUID = obs1.Current("SaleUnitGUID")
            lblUnit.Text = obs1.Current("SaleUnit")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After each move, reloads obs1 for the record's item so lblUnit shows its sale unit. Outside
    ''' edit mode it selects the matching grid row. With no records, obs1 is emptied.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation_1(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE itemGUID = " & oLIB.Strings.ToSave(obs.Current("itemGUID").ToString), -100)
                lblUnit.Text = obs1.Current("SaleUnit")
                If oAEM1.editmode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If
            Else
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When an item is validated in the combo, its row is loaded and a batch is picked from its
    ''' stock. If an inward ledger row exists for that batch, batch and quantity are filled from
    ''' BatchStock. With no ledger row, the fields are left as they are.
    ''' </summary>
    Private Sub cboItem_Validated(sender As Object, e As EventArgs) Handles cboItem.Validated
        Try
            If cboItem.SelectedIndex > -1 Then
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE itemGUID = " & oLIB.Strings.ToSave(cboItem.SelectedValue).ToString, -100)

                tagItems()
                Dim mybatch As String = ""

                mybatch = oLookList1.lookList_Batch(obs1.Current("itemGUID"), "stock")
                obsItemledger.DataSource = oSQL.openQuery("SELECT * FROM ItemLedgerForSalePurchaseGrid WHERE dr_side =1 AND BATCH=" & oLIB.Strings.ToSave(mybatch) & " AND itemGUID = " & oLIB.Strings.ToSave(cboItem.SelectedValue).ToString & " ORDER BY journal_dt DESC")

                If obsItemledger.Count = 0 Then

                Else
                    If Len(mybatch) > 0 Then
                        txtBatch.Text = mybatch
                        txtMyBatch.Text = mybatch
                        ' Unlike OnAddEdit, this reads saleQty for this item and batch, not the
                        ' sum over a reference.
                        txtTotSaleQty.Text = oSQL.Run.GetValue("SELECT saleQty FROM BatchStock WHERE itemGUID = " & oLIB.Strings.ToSave(cboItem.SelectedValue).ToString & " AND batch = " & oLIB.Strings.ToSave(mybatch))
                    Else
                        txtBatch.Text = "."
                    End If
                End If
                txtTotSaleQty.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With ItemScreen option 1, opens the item screen, passing obs1's current hID when an item is
    ''' selected. The combo is then reloaded so that changes from that screen appear in the list.
    ''' </summary>
    Private Sub lblItem_DoubleClick(sender As Object, e As EventArgs) Handles lblItem.DoubleClick
        Dim myItemGUID As String = ""
        If cboItem.SelectedItem Is Nothing Then
            myItemGUID = ""
        Else
            myItemGUID = cboItem.SelectedValue.ToString()
        End If

        Try

            'load form
            Dim myscreen As Integer = oOPTION1.ItemScreen
            Select Case myscreen

                Case 1
                    Dim myform As New frmItems1()
                    If myItemGUID <> "" Then
                        myform.myItemid = obs1.Current("hID")
                    End If
                    myform.ShowDialog()
                    myform.Dispose()
                    myform = Nothing

                Case 2

            End Select

            'populate combobox
            cboItem.DataSource = oSQL.openQuery("select nm,itemGUID from ItemsList ORDER BY nm")
            ' Restores the earlier selection after the combo list is reloaded. An empty value means
            ' no item was selected.
            If myItemGUID = "" Then
                cboItem.SelectedIndex = -1
            Else
                cboItem.SelectedValue = myItemGUID
            End If
            Me.Refresh()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Row index -1 is the header row, so it is ignored. Other clicks move the navigator to the
    ''' record with the row's hidden hID.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        Try
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            Dim myID = DataGridView1.CurrentRow.Cells("hID").Value
            If myID > 0 Then
                With RecNavigator1
                    .GotoID(myID)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills the form-level save fields from the controls and obs1. Free quantity and the discount
    ''' fields are set to 0, the total quantity equals the converted quantity, and dr_side is set to
    ''' 0, unlike the dr_side = 1 inward rows the lookups read. Errors are rethrown so that
    ''' BeforeSave's Catch cancels the save.
    ''' </summary>
    Private Sub fillvalue()

        Try
            lsJournalhGUID = myJHguid
            lsjournalGUID = myHguid
            lsItemGUID = cboItem.SelectedValue.ToString()
            lsbarcodeID = ""
            lsbatch = txtBatch.Text.ToString()
            lsmybatch = txtMyBatch.Text.ToString()
            lnTotSaleQty = txtTotSaleQty.Value
            ' Converts the entered sale-unit quantity with the item's ratio. For example, 24 with
            ' a ratio of 12 gives 2. A ratio of 0 throws before the remaining fields are set, and
            ' BeforeSave reports it and cancels the save.
            lnConversionRatio = obs1.Current("ConversionRatio")
            lnqty = lnTotSaleQty / lnConversionRatio
            lnfreeqty = 0
            lntotqty = lnqty
            lsSaleUnitGUID = obs1.Current("SaleUnitGUID")
            ' The bill quantity keeps the unconverted sale-unit value, for example 24 and not 2.
            lnbillqty = lnTotSaleQty
            lnmrpbeforetax = 0
            lnidiscPercent = 0
            lnTradeDiscPercent = 0
            ' Replaces the bin read by tagItems with this fixed value.
            lsBinGUID = "0C6BBE3D-2D5A-4BD9-808A-353CFEBFFB39"
            lnDr_side = 0
            lncreate_user = oLIB.update_by
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the hID chosen in the stock item list. myChoice is read before Dispose. On an
    ''' exception the function returns Integer's default of 0, which OnAddEdit treats as a cancel.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try

            Dim f As New frmItemListStock()
            f.ShowDialog()
            f.Close()
            Dim lnChoice As Integer = f.myChoice
            f.Dispose()
            Return lnChoice

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads obs1 for the first record's item once the form is visible.
    ''' </summary>
    Private Sub StockTransferDetails_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE itemGUID = " & oLIB.Strings.ToSave(obs.Current("itemGUID").ToString), -100)
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause and does nothing while obsPreviousPurchase has no rows. Otherwise it
    ''' opens the purchase view for the current row's journalGUID.
    ''' </summary>
    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs)
        Try
            If obsPreviousPurchase.Count > 0 Then
                Dim f As New frmPurTranRetailView()
                f.myHguid = obsPreviousPurchase.Current("journalGUID").ToString
                f.ShowDialog()
                f.Dispose()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the add when the user lacks the AddSales right.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If Not LocalUsrRole.AddSales Then
            MessageBox.Show("You are not authorised to add sales")
            e.Cancel = True
        End If
    End Sub
End Class
End Namespace
