' Maintains manufactured items, their units, tax types and components. The lookup combos are
' filled first, then the form's fields are bound to the shared binding source obs. RecNavigator1
' fills obs from the items table, limited to active rows with hID above 20 and PrimaryLavelID 3.
' The oAEM1 add, edit and delete events run in order: the Before handlers check the user's role
' and guard conditions and may cancel, then the On handlers call stored procedures or delete the
' row. After each move, the grid lists the current item's rows from CompositeItems.
Imports HisabSys

Namespace HisabGST
Public Class frmManufactItems
    ''' <summary>
    ''' obs is shared by the bound controls, the navigator and every handler that reads
    ''' obs.Current("hID") or other columns of the current item.
    ''' </summary>
    Dim obs, obs1 As New BindingSource

    ''' <summary>
    ''' The lookup data sources are set before SetBind so the bound SelectedValue can be matched
    ''' against each list's hID ValueMember. Both combos start with no selection until a record is
    ''' shown.
    ''' </summary>
    Private Sub frmManufactItems_DE() Handles Me.DE
        Try
            With cboUnit
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select UnitSymbol,hID from units ORDER BY UnitSymbol", eConnString.Bussiness, -100)
                .DisplayMember = "UnitSymbol"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            With cboTaxType
                ' Only ListMaster rows of underGroupID 8 that are not inactive can be chosen as
                ' tax types. Their hID is what BeforeSave checks and what the save handlers send
                ' as @taxID.
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", eConnString.Bussiness, -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            txtNM.SetBindTrim(obs, "nm", False)
            txtHSN.SetBindTrim(obs, "HSN", False)
            ' The rate box is bound to the itemAlias column, and both save handlers send its text
            ' as @itemAlias, so the display and the save stay consistent.
            txtRate.SetBindTrim(obs, "itemAlias", False)
            cboUnit.SetBind(obs, "unitID", "SelectedValue", False)
            cboTaxType.SetBind(obs, "taxID", "SelectedValue", False)
            txtCessPercent.SetBind(obs, "cess", False)
            ' Opens on the last record in obs rather than the first.
            obs.MoveLast()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmManufactItems_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With Me
                .CancelButton = btnExit
                With .oAEM1
                    .setTagInvert(btnFind)
                    .setTagInvert(btnPrint)
                    .SaveButtonCaption = "&Save"
                    ' Leaves the add/edit/delete buttons in neutral mode, so no edit is in
                    ' progress when the form opens.
                    .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                    .CancelByEsc = True
                End With
                With .RecNavigator1
                    .SetConnString()
                    ' btnFind passes this same filter to the search dialog, so a search can only
                    ' offer items this navigator can reach. New items are saved with
                    ' PrimaryLavelID 3 so they pass this filter.
                    .TableParent.Filter = "hID>20 AND PrimaryLavelID=3 AND is_inactive = 'False'"
                    ' Links obs to the items table keyed on hID. Every obs.Current("hID") in this
                    ' form is an items.hID.
                    .SetPARENT(obs, "items", "hID")
                End With
                With .DataGridView1
                    .ScrollBars = ScrollBars.Vertical
                    .ReadOnly = True
                    .AlternatingRowOn = True
                    .RowHeades.RowNumbersOn = True
                    .RowHeades.HeadersWidth = 60
                End With
                With .DataGridView1.ColDisplay
                    ' The three captions match the three columns of the AfterNavigation query in
                    ' order. The width of 0 hides the CompositeItems hID column.
                    .CaptionList = "Item, Qty,hid"
                    .WidthList = "320,50,0"
                End With
                .DataGridView1.Font = New Font(.DataGridView1.Font.FontFamily, 11)
                .DataGridView1.ColHeades.HeadersHeight = 30
                ' Column 1 is qty and shows one decimal place. For example, a quantity of 3 is
                ' shown as 3.0.
                .DataGridView1.Columns(1).DefaultCellStyle.Format = "n1"
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the add before it starts when the user's role lacks AddItem.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddItem = False Then
            MessageBox.Show("You are not authorised to add item")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' In add mode only, new records get the configured default unit and tax type. The unit combo
    ''' is cleared first, so no earlier unit is left behind.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then

                cboUnit.SelectedIndex = -1
                cboUnit.SelectedValue = ModuleMain1.oOPTION1.DefaultUnit
                ' TaxPercent from the options is used as a ListMaster hID here, not as a
                ' percentage.
                cboTaxType.SelectedValue = ModuleMain1.oOPTION1.TaxPercent
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the name first and then the tax type. The first failure shows a message, focuses that
    ''' control and cancels the save, so the user fixes one field at a time.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bln As Boolean = False

            If txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                bln = False
                txtNM.Focus()
            ElseIf cboTaxType.SelectedValue Is Nothing OrElse cboTaxType.SelectedValue < 0 Then
                oLIB.Msg.Show("Taxtype Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                bln = False
                cboTaxType.Focus()
            Else
                bln = True
            End If
            ' Cancelling here keeps OnAddSave or OnEditSave from running.
            e.Cancel = Not (bln)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' After the run, pam(0) is read as a success flag and pam(2) as the message text, so
            ' the entries this call puts in the list must stay ahead of the appended inputs.
            Dim pam As List(Of System.Data.SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim xNM As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim xrate As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemAlias", SqlDbType.NVarChar, txtRate.Text.ToString, ParameterDirection.Input)
            Dim xpacking As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@packing", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xhsn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hsn", SqlDbType.NVarChar, txtHSN.Text.Trim.ToString, ParameterDirection.Input)
            Dim xsapcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@sapcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xnccd As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nccd", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim xcess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cess", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            ' Unit and tax IDs are passed as text and typed as Int by the parameter.
            Dim xunitID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@unitID", SqlDbType.Int, cboUnit.SelectedValue.ToString, ParameterDirection.Input)
            Dim xMFGID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mfgID", SqlDbType.Int, 79, ParameterDirection.Input)
            Dim xTaxID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@taxID", SqlDbType.Int, cboTaxType.SelectedValue.ToString, ParameterDirection.Input)
            Dim xdrugType As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrugType", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xinactive As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_inactive", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim xitemcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xbinID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            ' The creating user comes from oLIB.update_by. The edit path sends the same value as
            ' @edit_user instead.
            Dim xcreate_user As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, HisabSys.oLIB.update_by.ToString, ParameterDirection.Input)
            Dim xUnderGrpID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 3, ParameterDirection.Input)
            Dim xPrimaryLavelID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 3, ParameterDirection.Input)
            Dim xMaintainBatch As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@maintainBatch", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim xHasComponent As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hasComponent", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim xIsLedger As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.TinyInt, 0, ParameterDirection.Input)
            Dim xIsReadonly As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isReadonly", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim xAddlCess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCess", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim xAddlCessOn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessOn", SqlDbType.NVarChar, "", ParameterDirection.Input)


            pam.Add(xNM)
            pam.Add(xrate)
            pam.Add(xpacking)
            pam.Add(xhsn)
            pam.Add(xsapcode)
            pam.Add(xnccd)
            pam.Add(xcess)
            pam.Add(xunitID)
            pam.Add(xMFGID)
            pam.Add(xTaxID)
            pam.Add(xdrugType)
            pam.Add(xinactive)
            pam.Add(xitemcode)
            pam.Add(xbinID)
            pam.Add(xcreate_user)
            pam.Add(xUnderGrpID)
            pam.Add(xPrimaryLavelID)
            pam.Add(xMaintainBatch)
            pam.Add(xHasComponent)
            pam.Add(xIsLedger)
            pam.Add(xIsReadonly)
            pam.Add(xAddlCess)
            pam.Add(xAddlCessOn)

            oSQL.Paramertic.RunStored("usp_AddItems", eConnString.Bussiness, pam, -100)
            ' A False flag means the procedure reported a problem, and the message parameter is
            ' shown to the user.
            If CType(pam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(pam(2).Value.ToString)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The role check comes first. Only when the user may edit is the current row's isReadonly flag
    ''' checked, and a set flag blocks the edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditItem = False Then
            MessageBox.Show("You are not authorised to edit item")
            e.Cancel = True
        Else
            Try
                ' Reads the current row, so it depends on obs having a current record. Any error
                ' here is caught and shown.
                If obs.Current("isReadonly") Then
                    MessageBox.Show("This is an reserve account edit is not possible")
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim pam As List(Of System.Data.SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim xNM As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim xrate As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemAlias", SqlDbType.NVarChar, txtRate.Text.ToString, ParameterDirection.Input)
            Dim xpacking As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@packing", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xhsn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hsn", SqlDbType.NVarChar, txtHSN.Text.Trim.ToString, ParameterDirection.Input)
            Dim xsapcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@sapcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xnccd As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nccd", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim xcess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cess", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim xunitID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@unitID", SqlDbType.Int, cboUnit.SelectedValue.ToString, ParameterDirection.Input)
            Dim xMFGID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mfgID", SqlDbType.Int, 79, ParameterDirection.Input)
            Dim xTaxID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@taxID", SqlDbType.Int, cboTaxType.SelectedValue.ToString, ParameterDirection.Input)
            Dim xdrugType As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrugType", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xinactive As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_inactive", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim xitemcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim xbinID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim xedit_user As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, HisabSys.oLIB.update_by.ToString, ParameterDirection.Input)
            Dim xUnderGrpID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 3, ParameterDirection.Input)
            Dim xPrimaryLavelID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 3, ParameterDirection.Input)
            Dim xMaintainBatch As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@maintainBatch", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim xHasComponent As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hasComponent", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim xIsLedger As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.TinyInt, 0, ParameterDirection.Input)
            Dim xIsReadonly As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isReadonly", SqlDbType.Bit, 0, ParameterDirection.Input)
            ' The record key comes from obs.Current, not from a control, so the edit applies to
            ' whichever item the navigator is on.
            Dim xhID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim xAddlCess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCess", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim xAddlCessOn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessOn", SqlDbType.NVarChar, "", ParameterDirection.Input)

            pam.Add(xNM)
            pam.Add(xrate)
            pam.Add(xpacking)
            pam.Add(xhsn)
            pam.Add(xsapcode)
            pam.Add(xnccd)
            pam.Add(xcess)
            pam.Add(xunitID)
            pam.Add(xMFGID)
            pam.Add(xTaxID)
            pam.Add(xdrugType)
            pam.Add(xinactive)
            pam.Add(xitemcode)
            pam.Add(xbinID)
            pam.Add(xedit_user)
            pam.Add(xUnderGrpID)
            pam.Add(xPrimaryLavelID)
            pam.Add(xMaintainBatch)
            pam.Add(xHasComponent)
            pam.Add(xIsLedger)
            pam.Add(xIsReadonly)
            pam.Add(xhID)
            pam.Add(xAddlCess)
            pam.Add(xAddlCessOn)

            oSQL.Paramertic.RunStored("usp_UpdateItems", eConnString.Bussiness, pam, -100)
            ' Same status check as the add path: a False flag shows the returned message.
            If CType(pam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(pam(2).Value.ToString)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A user without DeleteItem is stopped before any database check runs. Otherwise the delete is
    ''' cancelled when there is no record or the item is used in ItemTran.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteItem = False Then
            MessageBox.Show("You are not authorised to delete item")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                ' The hID passes through CInt before it is put into the SQL text. For example, an
                ' item with 2 ItemTran rows gives recount 2, which blocks the delete.
                Dim recount As Integer = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM ItemTran WHERE itemID = " & CInt(obs.Current("hID")), eConnString.Bussiness)
                If recount > 0 Then
                    oLIB.Msg.Show("Transaction present delete not possible", Me.Text, oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation and shows the item name. Button2, which is No, is the default, so
    ''' pressing Enter keeps the record. Answering No cancels the delete.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim s As String = ""

            s = (vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString)

            ' Sets the message box font size and fill colour just before this prompt is shown.
            oLIB.Msg.FontSize = 12.0
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show("Want to delete this record ?" & s, "items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                Dim tablename As String = "items"
                ' Builds the WHERE expression on hID from the current row.
                Dim whexpr As String = HisabSys.oLIB.GetExpr("hID", obs.Current("hID"), eDataType.Strings)
                ' Deletes only from the items table. No CompositeItems rows are removed here.
                oSQL.Run.DeleteCommand(tablename, whexpr, eConnString.Bussiness)
            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the unit editor and then reloads the unit list. It keeps the previous selection where
    ''' possible.
    ''' </summary>
    Private Sub lblUnit_DoubleClick(sender As Object, e As EventArgs) Handles lblUnit.DoubleClick
        Try
            ' The current unit is saved before the reload, because replacing DataSource resets the
            ' combo's selection.
            Dim unitid As Integer = 0
            If obs.Count > 0 Then
                unitid = cboUnit.SelectedValue
            Else
                unitid = 0
            End If
            Dim frm As HisabGST.Units_Simple = New HisabGST.Units_Simple
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
            cboUnit.DataSource = HisabSys.DataMaster.oSQL.openQuery("select UnitSymbol,hID from units ORDER BY UnitSymbol", eConnString.Bussiness, -100)
            ' A value of 0 means there was no record, so the reloaded combo is left blank.
            If unitid = 0 Then
                cboUnit.SelectedIndex = -1
            Else
                cboUnit.SelectedValue = unitid
            End If
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The search dialog returns the chosen hID, or Nothing when no item is chosen. In that case
    ''' the navigator does not move.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim iD As Object
            ' The search uses the navigator's table, key field and filter, with nm as the field
            ' shown and searched.
            iD = ZENVAREX.Dialogs.Search.ShowListed(RecNavigator1.TableName, RecNavigator1.IdField, "nm", Me.Text, RecNavigator1.TableParent.Filter)
            If Not iD Is Nothing Then
                With RecNavigator1
                    .GotoID(CInt(iD))
                End With
            End If
            Exit Sub
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the component entry dialog for the current item. The dialog's result is not used.
    ''' </summary>
    Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
        Dim fillItful As New frmFillManufactItems
        ' obs.Current is read before the Try. With no current record, any error here is not caught
        ' by this handler.
        fillItful.Text = obs.Current("nm").ToString
        fillItful.myItemName = obs.Current("nm").ToString
        fillItful.myItemID = CInt(obs.Current("hID").ToString)
        Try
            If fillItful.ShowDialog = Windows.Forms.DialogResult.OK Then
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        Finally
            ' The dialog is disposed in Finally, so it is released even when ShowDialog throws.
            fillItful.Dispose()
        End Try
        ' Moves the navigator back to the same item after the dialog closes, when obs still has
        ' records.
        If obs.Count > 0 Then
            RecNavigator1.GotoID(obs.Current("hID"))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the component grid for the current item. Components are CompositeItems rows whose
    ''' MasterItemHID is the item, joined to items for each child's name. For example, item hID 45
    ''' lists the rows with MasterItemHID = 45.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If obs.Count > 0 Then
            ' The item name is trimmed on both sides in SQL so grid entries line up without stored
            ' padding.
            DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.hID" & vbCrLf & "                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE MasterItemHID = " & CInt(obs.Current("hID")).ToString, eConnString.Bussiness, -100)
        Else
            ' With no records, WHERE 1 = 0 returns the same three columns with no rows, so the
            ' grid keeps its column captions and widths.
            DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT items.nm, CompositeItems.qty, CompositeItems.hID" & vbCrLf & "                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE 1 = 0", eConnString.Bussiness, -100)
        End If
    End Sub

    ''' <summary>
    ''' Opens the composite details dialog for the current item, in the same way as btnFillItems.
    ''' The dialog's result is not used. After the dialog is disposed, the navigator moves back to
    ''' the same item.
    ''' </summary>
    Private Sub btnDetails_Click(sender As Object, e As EventArgs) Handles btnDetails.Click
        Dim fillItful As New frmCompositeDetails
        ' As with btnFillItems, the current record is read outside the Try, so a record must be
        ' current when the button is pressed.
        fillItful.Text = obs.Current("nm").ToString
        fillItful.myItemName = obs.Current("nm").ToString
        fillItful.myItemID = CInt(obs.Current("hID").ToString)
        Try
            If fillItful.ShowDialog = Windows.Forms.DialogResult.OK Then
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        Finally
            fillItful.Dispose()
        End Try
        If obs.Count > 0 Then
            RecNavigator1.GotoID(obs.Current("hID"))
        End If
    End Sub

End Class
End Namespace
