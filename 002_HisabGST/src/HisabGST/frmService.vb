' Maintains service records, which are rows of the items table with PrimaryLavelID 14, through a
' bound form driven by the oAEM1 add/edit/delete helper and the RecNavigator1 record navigator.
' Load wires up the helper's buttons and attaches obs to the filtered items table, and the DE
' handler fills the unit and tax-type lists and binds every input to obs. oAEM1 then raises a
' Before event and an On event for each action. The Before handlers check user rights and validate
' input, and can stop the action by setting e.Cancel. The On handlers insert, update or delete the
' row through stored procedures or a delete command. Every handler reads the current record from
' obs and the chosen unit and tax type from the two combo boxes.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.ZENVAREX
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmService
    ''' <summary>
    ''' Holds the current items row for the whole form; RecNavigator1 attaches it to the items table
    ''' in Load, the inputs bind to it in the DE handler, and the edit, delete and unit handlers
    ''' read hID or Count from it.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    Private Sub frmService_DE() Handles Me.DE
        Try
            With cboUnit
                ' The combo shows UnitSymbol but stores the units hID as unitID; clearing
                ' SelectedIndex leaves no unit preselected until binding or add mode picks one.
                .DataSource = oSQL.openQuery("select UnitSymbol,hID from units ORDER BY UnitSymbol", 5, -100)
                .DisplayMember = "UnitSymbol"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            With cboTaxType
                ' Only active ListMaster entries of group 8 are offered, and their hID is what
                ' gets stored as taxID and sent as @taxID.
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", 5, -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            ' The rate box is bound to the itemAlias column, and the same text is sent as
            ' @itemAlias on insert and update, so rate and alias are one stored value.
            txtNM.SetBindTrim(obs, "nm", False)
            txtHSN.SetBindTrim(obs, "HSN", False)
            txtRate.SetBindTrim(obs, "itemAlias", False)
            ' Binding SelectedValue rather than the text means moving obs to another row selects
            ' that row's unitID and taxID in the lists.
            cboUnit.SetBind(obs, "unitID", "SelectedValue", False)
            cboTaxType.SetBind(obs, "taxID", "SelectedValue", False)
            txtCessPercent.SetBind(obs, "cess", False)

            ' Opens the form showing the last row that the navigator loaded.
            obs.MoveLast()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub frmService_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            CancelButton = btnExit
            ' Each button is passed to setTagInvert through an Object local and then written back,
            ' so whatever the call leaves in that local becomes the form's button field.
            With oAEM1
                Dim aemctl As Object
                aemctl = btnFind
                .setTagInvert(aemctl)
                btnFind = aemctl

                aemctl = btnPrint
                .setTagInvert(aemctl)
                btnPrint = aemctl

                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
            With RecNavigator1
                .SetConnString()
                ' Restricts navigation to active rows with hID above 20 and PrimaryLavelID 14; the
                ' insert procedure is sent PrimaryLavelID 14 and is_inactive 0, so new services
                ' fall inside this filter, and the Find dialog reuses the same filter.
                .TableParent.Filter = "hID>20 AND PrimaryLavelID=14 AND is_inactive = 'False'"
                .SetPARENT(obs, "items", "hID")
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

#Region "Add edit save & exit"
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        ' Rights are checked before anything else, so an unauthorised user never reaches add mode.
        If LocalUsrRole.AddItem = False Then
            MessageBox.Show("You are not authorised to add item")
            e.Cancel = True
        End If
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' Only a new record gets defaults: the unit selection is cleared and then set to the
            ' configured default unit, and the tax list is set to oOPTION1.TaxPercent, which is
            ' used as a ListMaster hID.
            If oAEM1.addmode = True Then
                cboUnit.SelectedIndex = -1
                cboUnit.SelectedValue = oOPTION1.DefaultUnit
                cboTaxType.SelectedValue = oOPTION1.TaxPercent
                Me.Refresh()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim chk As Boolean = False
            ' Checks run in order and only the first failure is reported and focused, for example
            ' a blank name hides a missing tax type until the name is filled.
            If txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, 0, 3)
                chk = False
                txtNM.Focus()
            ElseIf cboTaxType.SelectedValue Is Nothing OrElse cboTaxType.SelectedValue < 0 Then
                oLIB.Msg.Show("Taxtype Blank", Me.Text, 0, 3)
                chk = False
                cboTaxType.Focus()
            Else
                chk = True
            End If
            ' Passing validation clears e.Cancel; if an exception is raised during the checks, it
            ' is shown and e.Cancel keeps the value it came in with.
            e.Cancel = Not chk
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The result check after the call reads entries 0 and 2 of this list, so the item
            ' parameters added below come after whatever MkParam3Collection put into it.
            Dim param As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim p1 As SqlClient.SqlParameter
            ' Name and HSN are trimmed before saving, but the rate/alias text is sent as typed.
            p1 = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString(), ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter
            p2 = oSQL.Paramertic.MkParam("@itemAlias", SqlDbType.NVarChar, txtRate.Text.ToString(), ParameterDirection.Input)
            Dim p3 As SqlClient.SqlParameter
            ' Fields that the form does not edit are sent as fixed values: empty strings, zero
            ' flags and amounts, @mfgID 79, @BinID 78, and 14 for both @underGroupID and
            ' @PrimaryLavelID.
            p3 = oSQL.Paramertic.MkParam("@packing", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter
            p4 = oSQL.Paramertic.MkParam("@hsn", SqlDbType.NVarChar, txtHSN.Text.Trim.ToString(), ParameterDirection.Input)
            Dim p5 As SqlClient.SqlParameter
            p5 = oSQL.Paramertic.MkParam("@sapcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter
            p6 = oSQL.Paramertic.MkParam("@nccd", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p7 As SqlClient.SqlParameter
            p7 = oSQL.Paramertic.MkParam("@cess", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim p8 As SqlClient.SqlParameter
            p8 = oSQL.Paramertic.MkParam("@unitID", SqlDbType.Int, cboUnit.SelectedValue.ToString(), ParameterDirection.Input)
            Dim p9 As SqlClient.SqlParameter
            p9 = oSQL.Paramertic.MkParam("@mfgID", SqlDbType.Int, 79, ParameterDirection.Input)
            Dim p10 As SqlClient.SqlParameter
            p10 = oSQL.Paramertic.MkParam("@taxID", SqlDbType.Int, cboTaxType.SelectedValue.ToString(), ParameterDirection.Input)
            Dim p11 As SqlClient.SqlParameter
            p11 = oSQL.Paramertic.MkParam("@DrugType", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p12 As SqlClient.SqlParameter
            p12 = oSQL.Paramertic.MkParam("@is_inactive", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p13 As SqlClient.SqlParameter
            p13 = oSQL.Paramertic.MkParam("@itemcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p14 As SqlClient.SqlParameter
            p14 = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim p15 As SqlClient.SqlParameter
            ' The logged-in user from oLIB.update_by is recorded as the creator.
            p15 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)
            Dim p16 As SqlClient.SqlParameter
            p16 = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 14, ParameterDirection.Input)
            Dim p17 As SqlClient.SqlParameter
            p17 = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 14, ParameterDirection.Input)
            Dim p18 As SqlClient.SqlParameter
            p18 = oSQL.Paramertic.MkParam("@maintainBatch", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p19 As SqlClient.SqlParameter
            p19 = oSQL.Paramertic.MkParam("@hasComponent", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p20 As SqlClient.SqlParameter
            p20 = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.TinyInt, 0, ParameterDirection.Input)
            Dim p21 As SqlClient.SqlParameter
            p21 = oSQL.Paramertic.MkParam("@isReadonly", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p22 As SqlClient.SqlParameter
            p22 = oSQL.Paramertic.MkParam("@AddlCess", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p23 As SqlClient.SqlParameter
            p23 = oSQL.Paramertic.MkParam("@AddlCessOn", SqlDbType.NVarChar, "", ParameterDirection.Input)
            param.Add(p1)
            param.Add(p2)
            param.Add(p3)
            param.Add(p4)
            param.Add(p5)
            param.Add(p6)
            param.Add(p7)
            param.Add(p8)
            param.Add(p9)
            param.Add(p10)
            param.Add(p11)
            param.Add(p12)
            param.Add(p13)
            param.Add(p14)
            param.Add(p15)
            param.Add(p16)
            param.Add(p17)
            param.Add(p18)
            param.Add(p19)
            param.Add(p20)
            param.Add(p21)
            param.Add(p22)
            param.Add(p23)
            oSQL.Paramertic.RunStored("usp_AddItems", eConnString.Bussiness, param, -100)
            ' A SqlBoolean False in entry 0 means the procedure rejected the row, and the text in
            ' entry 2 is shown to the user; a True value shows nothing.
            If CType(param.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param.Item(2).Value.ToString)
            Else
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
#End Region
#Region "Edit mode controll"
    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        ' The rights check exits early, so an unauthorised user is refused without the current row
        ' being read.
        If LocalUsrRole.EditItem = False Then
            MessageBox.Show("You are not authorised to edit item")
            e.Cancel = True
            Exit Sub
        End If
        Try
            ' Rows flagged isReadonly are reserved and can never be edited from this form,
            ' whatever the user's rights.
            If obs.Current.Item("isReadonly") Then
                MessageBox.Show("This is an reserve account edit is not possible")
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            ' Mirrors the insert call but sends @edit_user instead of @create_user and adds @hID
            ' from the current obs row, which tells usp_UpdateItems which item to change.
            Dim param As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim p1 As SqlClient.SqlParameter
            p1 = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString(), ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter
            p2 = oSQL.Paramertic.MkParam("@itemAlias", SqlDbType.NVarChar, txtRate.Text.ToString(), ParameterDirection.Input)
            Dim p3 As SqlClient.SqlParameter
            p3 = oSQL.Paramertic.MkParam("@packing", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter
            p4 = oSQL.Paramertic.MkParam("@hsn", SqlDbType.NVarChar, txtHSN.Text.Trim.ToString(), ParameterDirection.Input)
            Dim p5 As SqlClient.SqlParameter
            p5 = oSQL.Paramertic.MkParam("@sapcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter
            p6 = oSQL.Paramertic.MkParam("@nccd", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p7 As SqlClient.SqlParameter
            p7 = oSQL.Paramertic.MkParam("@cess", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim p8 As SqlClient.SqlParameter
            p8 = oSQL.Paramertic.MkParam("@unitID", SqlDbType.Int, cboUnit.SelectedValue.ToString(), ParameterDirection.Input)
            Dim p9 As SqlClient.SqlParameter
            p9 = oSQL.Paramertic.MkParam("@mfgID", SqlDbType.Int, 79, ParameterDirection.Input)
            Dim p10 As SqlClient.SqlParameter
            p10 = oSQL.Paramertic.MkParam("@taxID", SqlDbType.Int, cboTaxType.SelectedValue.ToString(), ParameterDirection.Input)
            Dim p11 As SqlClient.SqlParameter
            p11 = oSQL.Paramertic.MkParam("@DrugType", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p12 As SqlClient.SqlParameter
            p12 = oSQL.Paramertic.MkParam("@is_inactive", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p13 As SqlClient.SqlParameter
            p13 = oSQL.Paramertic.MkParam("@itemcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p14 As SqlClient.SqlParameter
            p14 = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim p15 As SqlClient.SqlParameter
            p15 = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)
            Dim p16 As SqlClient.SqlParameter
            p16 = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 14, ParameterDirection.Input)
            Dim p17 As SqlClient.SqlParameter
            p17 = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 14, ParameterDirection.Input)
            Dim p18 As SqlClient.SqlParameter
            p18 = oSQL.Paramertic.MkParam("@maintainBatch", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p19 As SqlClient.SqlParameter
            p19 = oSQL.Paramertic.MkParam("@hasComponent", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p20 As SqlClient.SqlParameter
            p20 = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.TinyInt, 0, ParameterDirection.Input)
            Dim p21 As SqlClient.SqlParameter
            p21 = oSQL.Paramertic.MkParam("@isReadonly", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p22 As SqlClient.SqlParameter
            ' hID comes from the bound row, not from a textbox, so the row updated is the one the
            ' navigator is positioned on.
            p22 = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current.Item("hID"), ParameterDirection.Input)
            Dim p23 As SqlClient.SqlParameter
            p23 = oSQL.Paramertic.MkParam("@AddlCess", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p24 As SqlClient.SqlParameter
            p24 = oSQL.Paramertic.MkParam("@AddlCessOn", SqlDbType.NVarChar, "", ParameterDirection.Input)
            param.Add(p1)
            param.Add(p2)
            param.Add(p3)
            param.Add(p4)
            param.Add(p5)
            param.Add(p6)
            param.Add(p7)
            param.Add(p8)
            param.Add(p9)
            param.Add(p10)
            param.Add(p11)
            param.Add(p12)
            param.Add(p13)
            param.Add(p14)
            param.Add(p15)
            param.Add(p16)
            param.Add(p17)
            param.Add(p18)
            param.Add(p19)
            param.Add(p20)
            param.Add(p21)
            param.Add(p22)
            param.Add(p23)
            param.Add(p24)
            oSQL.Paramertic.RunStored("usp_UpdateItems", eConnString.Bussiness, param, -100)
            ' Result handling is the same as on insert: a False flag in entry 0 shows the message
            ' in entry 2.
            If CType(param.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param.Item(2).Value.ToString)
            Else
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete needs delete rights, a current record, and no ItemTran rows for this item.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteItem = False Then
            MessageBox.Show("You are not authorised to delete item")
            e.Cancel = True
            Exit Sub
        End If
        Try
            ' With an empty binding source there is no current row to check, so delete is refused
            ' with "No record".
            If obs.Count > 0 Then
                ' hID is converted with CInt before it is joined into the query text; any ItemTran
                ' row for this item blocks the delete, for example one sale line gives x = 1 and
                ' the delete is cancelled.
                Dim x As Integer = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM ItemTran WHERE itemID = " & CInt(obs.Current.Item("hID")), eConnString.Bussiness)
                If x > 0 Then
                    oLIB.Msg.Show("Transaction present delete not possible", Me.Text, 0, 3)
                    e.Cancel = True
                Else
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim deleteinfo As String = ""
            ' The item name is added below the question so the user can see which record will be
            ' deleted.
            deleteinfo = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Only an explicit Yes deletes; any other answer sets e.Cancel so oAEM1 treats the
            ' delete as abandoned.
            If oLIB.Msg.Show("Want to delete this record ?" & deleteinfo, "items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
                Dim tblname As String = "items"
                ' The where clause is built from the current row's hID, so exactly the record on
                ' screen is targeted.
                Dim where As String = oLIB.GetExpr("hID", obs.Current.Item("hID"), 0)
                oSQL.Run.DeleteCommand(tblname, where, eConnString.Bussiness)
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


#End Region

    Private Sub lblUnit_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblUnit.DoubleClick
        Try
            ' The current unit hID is saved before the list is reloaded, because replacing the
            ' DataSource below resets the selection.
            Dim x As Integer = 0
            If obs.Count > 0 Then
                x = cboUnit.SelectedValue
            Else
                x = 0
            End If
            ' Opens the unit editor modally and disposes it once it closes, so units added there
            ' exist before the list is queried again.
            With New Units_Simple
                .ShowDialog()
                .Dispose()
            End With
            cboUnit.DataSource = oSQL.openQuery("select UnitSymbol,hID from units ORDER BY UnitSymbol", 5, -100)


            ' With no records x stays 0 and the selection is cleared; otherwise the saved unit is
            ' selected again in the refreshed list.
            If x = 0 Then
                cboUnit.SelectedIndex = -1
            Else
                cboUnit.SelectedValue = x
            End If
            Me.Focus()
            Me.Refresh()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

#Region "Find by search dialog box"
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            ' The search runs over the navigator's own table, id field and filter and matches on
            ' nm, so only rows the navigator can show are offered; Nothing means the dialog was
            ' closed without a choice.
            Dim id As Object = Dialogs.Search.ShowListed(RecNavigator1.TableName, RecNavigator1.IdField, "nm", Me.Text, RecNavigator1.TableParent.Filter)
            If id Is Nothing Then
                Exit Sub
            Else
                With RecNavigator1
                    ' Moving the navigator to the chosen id also moves obs, so every bound control
                    ' shows the found record.
                    .GotoID(id)
                End With
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region

End Class
End Namespace
