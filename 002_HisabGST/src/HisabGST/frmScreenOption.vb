' Shows and edits the screen options kept in the GeneralOptions table: two hide flags and a screen
' choice for items, opening stock, purchases, sales and returns. The DE handler runs the query and
' binds each check box and combo box to one column through the shared BindingSource obs. The oAEM1
' controller drives the form's modes. Its BeforeEdit and BeforeSave handlers can cancel the step.
' OnEditSave turns the bound values into an UPDATE, runs it, then resets LocalUsrRole and
' refreshes the form.
Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmScreenOption
    ''' <summary>
    ''' Shared by the DE handler, which binds controls to it, and OnEditSave, which builds the
    ''' UPDATE from its values; BeforeEdit checks its row count.
    ''' </summary>
    Dim obs As New BindingSource
    Private Sub frmScreenOption_DE() Handles Me.DE
        Try
            Dim SQL As String = ""
            SQL = "SELECT HideItemID,HideAlias,ItemScreen,ItemDetailsScreen,OpeningStockScreen,PurchaseScreen," & _
                  "PurchaseDetailsScreen,SalesScreen,SalesDetailsScreen,SalesReturn,PurchaseReturn FROM GeneralOptions"

            ' The query result becomes the binding source's data, so every control bound below
            ' reads and writes these columns through obs.
            obs.DataSource = oSQL.openQuery(SQL, -100)
            ' Check boxes bind Checked to the hide columns and combo boxes bind SelectedIndex, so
            ' each screen column stores the position of the chosen entry in its combo list.
            ChkItemID.SetBind(obs, "HideItemID", NameOf(ChkItemID.Checked), False)
            chkItemAlias.SetBind(obs, "HideAlias", NameOf(chkItemAlias.Checked), False)
            cboItem.SetBind(obs, "ItemScreen", NameOf(cboItem.SelectedIndex), False)
            cboItemDetails.SetBind(obs, "ItemDetailsScreen", NameOf(cboItemDetails.SelectedIndex), False)
            cboOpeningStock.SetBind(obs, "OpeningStockScreen", NameOf(cboOpeningStock.SelectedIndex), False)
            cboPurchase.SetBind(obs, "PurchaseScreen", NameOf(cboPurchase.SelectedIndex), False)
            cboPurchaseDetails.SetBind(obs, "PurchaseDetailsScreen", NameOf(cboPurchaseDetails.SelectedIndex), False)
            cboSales.SetBind(obs, "SalesScreen", NameOf(cboSales.SelectedIndex), False)
            cboSalesDetails.SetBind(obs, "SalesDetailsScreen", NameOf(cboSalesDetails.SelectedIndex), False)
            cboSalesReturn.SetBind(obs, "SalesReturn", NameOf(cboSalesReturn.SelectedIndex), False)
            cboPurchaseReturn.SetBind(obs, "PurchaseReturn", NameOf(cboPurchaseReturn.SelectedIndex), False)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmScreenOption_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Nothing, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bret As Boolean = False
            ' Only the item screen is required: an index of -1 means nothing is chosen, so a
            ' message is shown, focus moves to the combo and the save is cancelled. The other
            ' combos are not checked here.
            If cboItem.SelectedIndex = -1 Then
                Msg.Show("Chose Item Screen", Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Exclamation)
                bret = False
                cboItem.Focus()
            Else
                bret = True
            End If
            e.Cancel = Not bret
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            ' Runs before the Current check, so the helper receives the binding source even when
            ' there is no current row.
            oSQL.CommaSeparatedList.SetValesUsingBS(obs)
            If obs.Current Is Nothing Then Exit Sub
            Dim SQL As String
            'Command building
            SQL = "UPDATE GeneralOptions SET " & vbNewLine
            ' One assignment is built per column from obs. The first call passes False and the
            ' rest pass True. The statement has no WHERE clause, so it applies to every row of
            ' GeneralOptions.
            SQL &= GetExpr("[HideItemID]", obs, False)
            SQL &= GetExpr("[HideAlias]", obs, True)
            SQL &= GetExpr("[ItemScreen]", obs, True)
            SQL &= GetExpr("[ItemDetailsScreen]", obs, True)
            SQL &= GetExpr("[OpeningStockScreen]", obs, True)
            SQL &= GetExpr("[PurchaseScreen]", obs, True)
            SQL &= GetExpr("[PurchaseDetailsScreen]", obs, True)
            SQL &= GetExpr("[SalesScreen]", obs, True)
            SQL &= GetExpr("[SalesDetailsScreen]", obs, True)
            SQL &= GetExpr("[SalesReturn]", obs, True)
            SQL &= GetExpr("[PurchaseReturn]", obs, True)

            oSQL.Run.UpdateCommand(SQL)
            ' After the update, LocalUsrRole is reset through its company-changed path and the
            ' form is refreshed.
            LocalUsrRole.ResetByCompanyChanged()
            Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hold combo positions captured in BeforeEdit; OnAddEdit converts them back with CInt and
    ''' assigns them to cboItem.
    ''' </summary>
    Dim ItemDetailsScreen As Decimal = 0
    Dim OpeningStockScreen As Decimal = 0
    Dim PurchaseScreen As Decimal = 0
    Dim PurchaseDetailsScreen As Decimal = 0
    Dim SalesScreen As Decimal = 0
    Dim SalesDetailsScreen As Decimal = 0
    Dim SalesReturn As Decimal = 0
    Dim PurchaseReturn As Decimal = 0

    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' An empty binding source cancels the edit because there is no row to change. Otherwise
        ' each of the eight fields receives cboItem's current index; for example, index 2 is
        ' stored in all eight.
        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
        Else
            ItemDetailsScreen = cboItem.SelectedIndex
            OpeningStockScreen = cboItem.SelectedIndex
            PurchaseScreen = cboItem.SelectedIndex
            PurchaseDetailsScreen = cboItem.SelectedIndex
            SalesScreen = cboItem.SelectedIndex
            SalesDetailsScreen = cboItem.SelectedIndex
            SalesReturn = cboItem.SelectedIndex
            PurchaseReturn = cboItem.SelectedIndex
        End If
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' Every line assigns cboItem, so the last value, PurchaseReturn, is what cboItem ends on.
        ' Since BeforeEdit filled all eight from cboItem, this restores the index it had at that
        ' point.
        cboItem.SelectedIndex = CInt(ItemDetailsScreen)
        cboItem.SelectedIndex = CInt(OpeningStockScreen)
        cboItem.SelectedIndex = CInt(PurchaseScreen)
        cboItem.SelectedIndex = CInt(PurchaseDetailsScreen)
        cboItem.SelectedIndex = CInt(SalesScreen)
        cboItem.SelectedIndex = CInt(SalesDetailsScreen)
        cboItem.SelectedIndex = CInt(SalesReturn)
        cboItem.SelectedIndex = CInt(PurchaseReturn)
    End Sub
End Class
End Namespace
