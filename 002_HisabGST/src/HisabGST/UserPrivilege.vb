' A form for viewing and editing per-user permission flags held in a "Privilege" table, one row
' per user. On load, the record navigator is pointed at the SQL Server "master" database and fills
' the shared BindingSource obs from that table. The DE handler binds every checkbox and the two
' date pickers to columns of obs. Moving between records shows the current user's name and group.
' Saving builds an UPDATE for the current user from the bound values, and a successful save makes
' closing the form call LocalUsrRole.ResetByUser.
Imports HisabSys
Imports HisabSys.AEM


Namespace HisabGST
Public Class UserPrivilege
    ''' <summary>
    ''' Read once when the form is created; used for the local-user row sync in Load and for the
    ''' UPDATE in save, while the navigator gets its own connection in Load.
    ''' </summary>
    Private conString As String = LocalUsrRole.ConnString
    ''' <summary>
    ''' Single binding source shared by all parts: the navigator fills it, every control binds to
    ''' it, and save reads its current row to build the SET clause.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' Set only after an UPDATE reports at least one affected row, and read once when the form
    ''' closes.
    ''' </summary>
    Private bChanged As Boolean = False

    ''' <summary>
    ''' The button mode is set through oAEM1 before the bindings are made; each checkbox binds its
    ''' Checked property to the column named in the same call.
    ''' </summary>
    Private Sub UserPrivilege_DE() Handles Me.DE
        Try
            With oAEM1
                .setNutralMode(Me, Nothing, btnEdit, btnDelete, btnExit)
            End With

            chkDataRestore.SetBind(obs, "DataRestore", "Checked", False)
            chkModiDataStructure.SetBind(obs, "ModiDataStructure", "Checked", False)
            chkModiReport.SetBind(obs, "ModiReport", "Checked", False)
            chkAddUser.SetBind(obs, "AddUser", "Checked", False)
            chkAddLedger.SetBind(obs, "AddLedger", "Checked", False)
            chkEditOptions.SetBind(obs, "EditOptions", "Checked", False)
            chkAddUnits.SetBind(obs, "AddUnits", "Checked", False)

            chkEditDiscount.SetBind(obs, "EditDiscountChart", "Checked", False)

            ' The date pickers use the overload without a property name; they are also disabled
            ' whenever oAEM1 enters add/edit mode.
            dtSales1.SetBind(obs, "SalesDtBound1", False)
            dtSales2.SetBind(obs, "SalesDtBound2", False)

            'User privilege --> Customer
            chkAddCustomer.SetBind(obs, "AddCustomer", "Checked", False)
            chkEditCustomer.SetBind(obs, "EditCustomer", "Checked", False)
            chkDeleteCustomer.SetBind(obs, "DeleteCustomer", "Checked", False)

            'User privilege --> Item
            chkAddItem.SetBind(obs, "AddItem", "Checked", False)
            chkEditItem.SetBind(obs, "EditItem", "Checked", False)
            chkDeleteItem.SetBind(obs, "DeleteItem", "Checked", False)

            'User privilege --> Sales,quotation,D.challan
            chkQuotation.SetBind(obs, "CreateQuotation", "Checked", False)
            chkPurchaseOrder.SetBind(obs, "PurchaseOrder", "Checked", False)
            'User privilege --> Report
            chkPrintFinalReports.SetBind(obs, "PrintFinalReports", "Checked", False)
            chkPrintAcLedger.SetBind(obs, "PrintAcLedger", "Checked", False)
            chkPrintItemLedger.SetBind(obs, "PrintItemLedger", "Checked", False)
            chkPrintOtherReports.SetBind(obs, "PrintOtherReports", "Checked", False)
            ChkPrintAnalysis.SetBind(obs, "AnalysisReport", "Checked", False)

            'User privilege --> sales invoice
            chkAddSales.SetBind(obs, "AddSales", "Checked", False)
            chkEditSales.SetBind(obs, "EditSales", "Checked", False)
            chkDeleteSales.SetBind(obs, "DeleteSales", "Checked", False)
            chkFindSales.SetBind(obs, "FindSales", "Checked", False)
            chkPrintSales.SetBind(obs, "PrintSales", "Checked", False)
            ChkBoxViewProfit.SetBind(obs, "ViewSalesProfit", "Checked", False)

            chkAddDtBound.SetBind(obs, "AddSalesDtBound", "Checked", False)
            chkEditDtBound.SetBind(obs, "EditSalesDtBound", "Checked", False)
            ChkAdjustSalesReturn.SetBind(obs, "AdjustSalesReturn", "Checked", False)

            'User privilege --> sales return
            chkAddSalesReturn.SetBind(obs, "AddSalesReturn", "Checked", False)
            ChkEditSalesReturn.SetBind(obs, "EditSalesReturn", "Checked", False)
            ChkDeleteSalesReturn.SetBind(obs, "DeleteSalesReturn", "Checked", False)
            ChkFindSalesReturn.SetBind(obs, "FindSalesReturn", "Checked", False)
            ChkPrintSalesReturn.SetBind(obs, "PrintSalesReturn", "Checked", False)

            'User privilege --> purchase
            ChkAddPurchase.SetBind(obs, "AddPurchase", "Checked", False)
            ChkEditPurchase.SetBind(obs, "EditPurchase", "Checked", False)
            ChkDeletePurchase.SetBind(obs, "DeletePurchase", "Checked", False)
            ChkFindPurchase.SetBind(obs, "FindPurchase", "Checked", False)
            ChkPrintPurchase.SetBind(obs, "PrintPurchase", "Checked", False)

            'User privilege --> purchase return
            ChkAddPurchaseReturn.SetBind(obs, "AddPurchaseReturn", "Checked", False)
            ChkEditPurchaseReturn.SetBind(obs, "EditPurchaseReturn", "Checked", False)
            ChkDeletePurchaseReturn.SetBind(obs, "DeletePurchaseReturn", "Checked", False)
            ChkFindPurchaseReturn.SetBind(obs, "FindPurchaseReturn", "Checked", False)
            ChkPrintPurchaseReturn.SetBind(obs, "PrintPurchaseReturn", "Checked", False)

            'User privilege --> A/C Receive
            ChkAddReceive.SetBind(obs, "AddAcReceive", "Checked", False)
            ChkEditReceive.SetBind(obs, "EditAcReceive", "Checked", False)
            ChkDeleteReceive.SetBind(obs, "DeleteAcReceive", "Checked", False)
            ChkPrintReceive.SetBind(obs, "PrintAcReceive", "Checked", False)

            'User privilege --> A/C Payment
            ChkAddPayment.SetBind(obs, "AddAcPayment", "Checked", False)
            ChkEditPayment.SetBind(obs, "EditAcPayment", "Checked", False)
            ChkDeletePayment.SetBind(obs, "DeleteAcPayment", "Checked", False)
            ChkPrintPayment.SetBind(obs, "PrintAcPayment", "Checked", False)

            'User privilege --> A/C Journal
            ChkAddJournal.SetBind(obs, "AddJournal", "Checked", False)
            ChkEditJournal.SetBind(obs, "EditJournal", "Checked", False)
            ChkDeleteJournal.SetBind(obs, "DeleteJournal", "Checked", False)
            ChkPrintJournal.SetBind(obs, "PrintJournal", "Checked", False)

        Catch ex As Exception
            ' Binding errors are shown rather than rethrown, so the form still opens with whatever
            ' bindings succeeded before the failure.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The navigator must be configured here before any record can be shown or saved, since save
    ''' uses its IdCur.
    ''' </summary>
    Private Sub UserPrevelage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With RecNavigator1
            .ValidCoSupported = False
            ' Connects to the "master" database with the system login name and password rather
            ' than through conString.
            .SetConnString(eDataBaseTyp.SQLServer, SystemData.Master.LoginNm, "master", SystemData.Master.LoginPwd(HisabGstES.MainSql.s_go))
            ' Loads the "Privilege" table into obs, keyed on user_id for navigation.
            .SetPARENT(obs, "Privilege", "user_id")
        End With
        Try
            ' Runs after the navigator is set up; a failure here is reported but does not stop the
            ' form from loading.
            SystemData.User.Master.AddRemoveRowsForLocalUsers(LocalUsrRole.TableNm, LocalUsrRole.FieldId, conString, True)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub UserPrivilege_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Skipped when nothing was saved, so just viewing privileges and closing triggers no
            ' reset.
            If bChanged Then LocalUsrRole.ResetByUser()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            ' For an IdCur of 0 or below, the labels are left as they were, so they can still show
            ' the previously viewed user.
            If RecNavigator1.IdCur > 0 Then
                Dim usrnm As String = SystemData.User.Master.GetUsrName(RecNavigator1.IdCur)
                ' The group comes back as user info and is converted with CInt into the eUsrGROUP
                ' value used for its description.
                Dim gp As eUsrGROUP = CInt(SystemData.User.Master.GetUsrINFO(usrnm, eUsrInfoTYP.UsrGroup))
                Label1.Text = usrnm
                Label5.Text = SystemData.User.Master.GetUserGroupDesc(gp)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        ' Closing goes through FormClosing, which performs the reset when bChanged is set.
        Me.Close()
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' Both date pickers are locked while a record is being edited, so their bound values
        ' cannot change through this form during an edit.
        dtSales1.Enabled = False
        dtSales2.Enabled = False
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim us As New HisabSys.sUpdateSQL
            us.TABLEc = "Privilege"
            ' The SET list is generated from the current row of obs, so every bound column is
            ' written, including unchanged ones.
            us.SETc = DataMaster.oSQL.CommaSeparatedList.SetValesUsingBS(obs)
            ' The id is appended to the WHERE text as a plain number; for example, an IdCur of 7
            ' gives a clause ending in "=7", so only that user's row is updated.
            us.WHEREc = LocalUsrRole.FieldId & "=" & RecNavigator1.IdCur.ToString
            Dim i As Integer = DataMaster.oSQL.Run.UpdateCommand(us.GetSql, conString)
            ' Zero affected rows, for instance when no row exists for this id, shows "Save fail"
            ' and leaves bChanged as it was.
            If i > 0 Then
                bChanged = True
                SystemData.HisabStatusBar.SetMsgText("Saved", False)
            Else
                MessageBox.Show("Save fail")
            End If
        Catch ex As Exception
            ' Database errors are displayed rather than thrown, so the form stays open in its
            ' current mode.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
End Class
End Namespace
