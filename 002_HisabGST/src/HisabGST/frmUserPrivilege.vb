' A form for browsing local users and editing the privilege flags stored for each one in the local
' role table. The navigator loads that table's rows into the shared BindingSource `obs`, and every
' check box and both date controls are bound to its columns. Saving turns the values in `obs` into
' an UPDATE on the current row. A successful save sets `bChanged`, and closing the form then calls
' `LocalUsrRole.ResetByUser` once.
Imports HisabSys

Namespace HisabGST
Public Class frmUserPrivilege
    ''' <summary>
    ''' Read once when the form is constructed, and used only by the save handler. The navigator
    ''' gets its connection from separate path, database and password parts instead.
    ''' </summary>
    Dim conString As String = LocalUsrRole.ConnString
    ''' <summary>
    ''' Handler for the form's `DE` event. It sets up the edit manager, points the navigator at the
    ''' role table, and binds every privilege control to a column of `obs`.
    ''' </summary>
    Private Sub frmUserPrevelage_DE() Handles Me.DE

        Try
            ' `Nothing` is passed in the second slot, so only the edit, delete and exit buttons
            ' are handed to the edit manager.
            With oAEM1
                .setNutralMode(Me, Nothing, btnEdit, btnDelete, btnExit)
            End With

            With RecNavigator1
                ' The navigator reads `LocalUsrRole.TableNm` keyed by `LocalUsrRole.FieldId` into
                ' `obs`. Its `IdCur` later identifies the row to update.
                .ValidCoSupported = False
                .SetConnString(eDataBaseTyp.MDB, SystemData.Master.SysPath, LocalUsrRole.DatabaseNm, LocalUsrRole.TablePwd)
                .SetPARENT(obs, LocalUsrRole.TableNm, LocalUsrRole.FieldId)
            End With

            ' Each quoted name is a column of `obs`, and each check box's `Checked` property
            ' follows the current row. A misspelt name binds to nothing that exists in the row.
            chkDataRestore.SetBind(obs, "DataRestore", "Checked", False)
            chkModiDataStructure.SetBind(obs, "ModiDataStructure", "Checked", False)
            chkModiReport.SetBind(obs, "ModiReport", "Checked", False)
            chkAddUser.SetBind(obs, "AddUser", "Checked", False)
            chkAddLedger.SetBind(obs, "AddLedger", "Checked", False)
            chkEditOptions.SetBind(obs, "EditOptions", "Checked", False)
            chkAddUnits.SetBind(obs, "AddUnits", "Checked", False)
            chkEditDiscount.SetBind(obs, "EditDiscountChart", "Checked", False)

            ' These two date controls use a `SetBind` form with no property name. They are also
            ' disabled whenever editing starts, see `oAEM1_OnAddEdit`.
            dtSales1.SetBind(obs, "SalesDtBound1", False)
            dtSales2.SetBind(obs, "SalesDtBound2", False)


            chkAddCustomer.SetBind(obs, "AddCustomer", "Checked", False)
            chkEditCustomer.SetBind(obs, "EditCustomer", "Checked", False)
            chkDeleteCustomer.SetBind(obs, "DeleteCustomer", "Checked", False)

            chkAddItem.SetBind(obs, "AddItem", "Checked", False)
            chkEditItem.SetBind(obs, "EditItem", "Checked", False)
            chkDeleteItem.SetBind(obs, "DeleteItem", "Checked", False)
            chkQuotation.SetBind(obs, "CreateQuotation", "Checked", False)
            chkPurchaseOrder.SetBind(obs, "PurchaseOrder", "Checked", False)

            chkPrintFinalReports.SetBind(obs, "PrintFinalReports", "Checked", False)
            chkPrintAcLedger.SetBind(obs, "PrintAcLedger", "Checked", False)
            chkPrintItemLedger.SetBind(obs, "PrintItemLedger", "Checked", False)
            chkPrintOtherReports.SetBind(obs, "PrintOtherReports", "Checked", False)
            ChkPrintAnalysis.SetBind(obs, "AnalysisReport", "Checked", False)

            chkAddSales.SetBind(obs, "AddSales", "Checked", False)
            chkEditSales.SetBind(obs, "EditSales", "Checked", False)
            chkDeleteSales.SetBind(obs, "DeleteSales", "Checked", False)
            chkFindSales.SetBind(obs, "FindSales", "Checked", False)
            chkPrintSales.SetBind(obs, "PrintSales", "Checked", False)
            ChkBoxViewProfit.SetBind(obs, "ViewSalesProfit", "Checked", False)
            chkAddDtBound.SetBind(obs, "AddSalesDtBound", "Checked", False)
            chkEditDtBound.SetBind(obs, "EditSalesDtBound", "Checked", False)

            ChkAdjustSalesReturn.SetBind(obs, "AdjustSalesReturn", "Checked", False)
            chkAddSalesReturn.SetBind(obs, "AddSalesReturn", "Checked", False)
            ChkEditSalesReturn.SetBind(obs, "EditSalesReturn", "Checked", False)
            ChkDeleteSalesReturn.SetBind(obs, "DeleteSalesReturn", "Checked", False)
            ChkFindSalesReturn.SetBind(obs, "FindSalesReturn", "Checked", False)
            ChkPrintSalesReturn.SetBind(obs, "PrintSalesReturn", "Checked", False)


            ChkAddPurchase.SetBind(obs, "AddPurchase", "Checked", False)
            ChkEditPurchase.SetBind(obs, "EditPurchase", "Checked", False)
            ChkDeletePurchase.SetBind(obs, "DeletePurchase", "Checked", False)
            ChkFindPurchase.SetBind(obs, "FindPurchase", "Checked", False)
            ChkPrintPurchase.SetBind(obs, "PrintPurchase", "Checked", False)


            ChkAddPurchaseReturn.SetBind(obs, "AddPurchaseReturn", "Checked", False)
            ChkEditPurchaseReturn.SetBind(obs, "EditPurchaseReturn", "Checked", False)
            ChkDeletePurchaseReturn.SetBind(obs, "DeletePurchaseReturn", "Checked", False)
            ChkFindPurchaseReturn.SetBind(obs, "FindPurchaseReturn", "Checked", False)
            ChkPrintPurchaseReturn.SetBind(obs, "PrintPurchaseReturn", "Checked", False)


            ChkAddReceive.SetBind(obs, "AddAcReceive", "Checked", False)
            ChkEditReceive.SetBind(obs, "EditAcReceive", "Checked", False)
            ChkDeleteReceive.SetBind(obs, "DeleteAcReceive", "Checked", False)
            ChkPrintReceive.SetBind(obs, "PrintAcReceive", "Checked", False)

            ChkAddPayment.SetBind(obs, "AddAcPayment", "Checked", False)
            ChkEditPayment.SetBind(obs, "EditAcPayment", "Checked", False)
            ChkDeletePayment.SetBind(obs, "DeleteAcPayment", "Checked", False)
            ChkPrintPayment.SetBind(obs, "PrintAcPayment", "Checked", False)

            ChkAddJournal.SetBind(obs, "AddJournal", "Checked", False)
            ChkEditJournal.SetBind(obs, "EditJournal", "Checked", False)
            ChkDeleteJournal.SetBind(obs, "DeleteJournal", "Checked", False)
            ChkPrintJournal.SetBind(obs, "PrintJournal", "Checked", False)


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Before the user browses, this asks the user master to add or remove rows in the role table
    ''' so it lines up with the local users.
    ''' </summary>
    Private Sub frmUserPrevelage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            SystemData.User.Master.AddRemoveRowsForLocalUsers(LocalUsrRole.TableNm, LocalUsrRole.FieldId, LocalUsrRole.ConnString, False)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the navigator, all the bindings and the save handler. Every control reflects
    ''' whichever row the navigator has made current.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' Set only after an update reports at least one changed row. A failed or cancelled save leaves
    ''' it unchanged.
    ''' </summary>
    Dim bChanged As Boolean = False
    Private Sub frmUserPrevelage_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' `ResetByUser` runs only if at least one save succeeded during this form's lifetime,
            ' so simply browsing costs nothing on close.
            If bChanged Then
                LocalUsrRole.ResetByUser()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            ' An `IdCur` of zero or less means there is no current record. The labels then keep
            ' whatever they last showed.
            If RecNavigator1.IdCur > 0 Then
                Dim usrName As String = SystemData.User.Master.GetUsrName(RecNavigator1.IdCur)
                ' The group is looked up from the user's name rather than from the id.
                Dim usrGrp As eUsrGROUP = SystemData.User.Master.GetUsrINFO(usrName, eUsrInfoTYP.UsrGroup)
                Label1.Text = usrName
                Label5.Text = SystemData.User.Master.GetUserGroupDesc(usrGrp)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' Nothing in this form re-enables these controls, so the two sales dates cannot be changed
        ' through editing here.
        dtSales1.Enabled = False
        dtSales2.Enabled = False
    End Sub
    ''' <summary>
    ''' Builds the UPDATE from three parts: the SET list from the current values in `obs`, the table
    ''' name, and a WHERE clause on the current id. For example, with `IdCur` 7 the WHERE clause
    ''' becomes `FieldId` followed by `=7`.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim sqlUpdate As sUpdateSQL
            sqlUpdate.SETc = DataMaster.oMDB.CommaSeparatedList.SetValesUsingBS(obs)
            sqlUpdate.TABLEc = LocalUsrRole.TableNm
            sqlUpdate.WHEREc = LocalUsrRole.FieldId & "=" & RecNavigator1.IdCur.ToString
            Dim rowsUpdated As Integer = DataMaster.oMDB.Run.UpdateCommand(sqlUpdate.GetSql, conString)
            ' Zero rows updated counts as a failure, for example when no row has that id. The user
            ' sees a message and the save event is cancelled instead of being reported as saved.
            If rowsUpdated > 0 Then
                bChanged = True
                SystemData.HisabStatusBar.SetMsgText("Saved", False)
            Else
                MessageBox.Show("Save fail")
                e.Cancel = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            ' Cancelling here as well means an exception during the update is handled like zero
            ' rows updated.
            e.Cancel = True
        End Try
    End Sub
End Class
End Namespace
