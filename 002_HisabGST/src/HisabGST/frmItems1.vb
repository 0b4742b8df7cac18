' Maintains item master records in a single form. RecNavigator1 fills obs from the items table,
' and text boxes, combos and check boxes are bound to it; obs1 holds the current item's
' ItemDetails rows, which feed ChkCessOnMrp. oAEM1 drives the add, edit and delete cycle: its
' Before handlers check role permissions, field values and existing transactions, its save
' handlers send the fields to stored procedures, and OnDel deletes the items row directly. Each
' navigation or save points two barcode controls at the current hID. The print button previews an
' item list on left-click and a barcode report on right-click.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabSys.oLIB.Msg
Imports System.ComponentModel
Imports DevExpress.XtraPrinting.BarCode
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmItems1
    Inherits HisabSys.oFormBase
    ''' <summary>
    ''' Rows of the items table as loaded by RecNavigator1. Its Current row is the record on screen,
    ''' and that row's hID keys the ItemDetails queries, the barcode text, the edit parameters and
    ''' the delete command.
    ''' </summary>
    Dim obs As New BindingSource()
    ''' <summary>
    ''' The current item's ItemDetails rows, requeried whenever the item changes. Only column YN1 is
    ''' bound, to ChkCessOnMrp.
    ''' </summary>
    Dim obs1 As New BindingSource()
    ''' <summary>
    ''' QR symbology assigned to BarCodeControl1 only; BarCodeControl2 keeps whatever symbology it
    ''' was given elsewhere.
    ''' </summary>
    Dim symb As New QRCodeGenerator()

#Region "Sub/Fun"
    ''' <summary>
    ''' Item to open on when the form is shown; the Shown handler jumps to it only when it is above
    ''' 0, so 0 leaves the navigator on its own starting record.
    ''' </summary>
    Dim _myItemid As Integer = 0
    Public Property myItemid() As Integer
        Get
            Return _myItemid
        End Get
        Set(value As Integer)
            _myItemid = value
        End Set
    End Property
#End Region

    Private Sub frmItems1_DE() Handles Me.DE
        ' Byte compaction accepts any characters in the text, level M is a mid error-correction
        ' level, and AutoVersion lets the control size the symbol to fit the hID string.
        BarCodeControl1.Symbology = symb
        BarCodeControl1.ShowText = False
        symb.CompactionMode = QRCodeCompactionMode.Byte
        symb.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.M
        symb.Version = QRCodeVersion.AutoVersion

        Try
            'cboUnit
            With cboUnit
                ' Each lookup list is loaded before the bindings further down, so that
                ' SelectedValue bindings can match stored hID values against ValueMember. Setting
                ' SelectedIndex to -1 leaves nothing chosen until a binding or add mode sets a
                ' value.
                .DataSource = oSQL.openQuery("select UnitSymbol,hID from units ORDER BY UnitSymbol")
                .DisplayMember = "UnitSymbol"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            'cboMFG
            With cboMFG
                ' The manufacturer list includes inactive ListMaster rows. The tax and bin queries
                ' below exclude them.
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=3 ORDER BY nm")
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            'cboTaxType
            With cboTaxType
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            'cboBin
            With cboBin
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=4 and is_inactive = 'False' ORDER BY nm")
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            ' Text controls bind to items columns by name. The combos bind through
            ' "SelectedValue", so the column stores the lookup hID while the list shows the symbol
            ' or name.
            txtNM.SetBindTrim(obs, "nm")
            txtAlias.SetBindTrim(obs, "itemAlias")
            txtPacking.SetBindTrim(obs, "packing")
            txtHSN.SetBindTrim(obs, "hsn")
            txtBarcode.SetBindTrim(obs, "sapcode")
            txtNBCC.SetBindTrim(obs, "nccd")
            txtCessPercent.SetBindTrim(obs, "cess")
            txtAddlCess.SetBind(obs, "AddlCess")
            cboAddlCessOn.SetBind(obs, "AddlCessOn")
            cboUnit.SetBind(obs, "unitID", "SelectedValue")
            cboMFG.SetBind(obs, "mfgID", "SelectedValue")
            cboTaxType.SetBind(obs, "taxID", "SelectedValue")
            cboBin.SetBind(obs, "BinID", "SelectedValue")
            txtDrugType.SetBind(obs, "DrugType")
            chkInactive.SetBind(obs, "is_inactive")
            ChkMaintainBatch.SetBind(obs, "maintainBatch")

            ' With at least one record, the form opens on the last row of the filtered set. It
            ' then loads that item's ItemDetails and sets the barcode text.
            If obs.Count > 0 Then
                obs.MoveLast()
                ' obs1 is replaced rather than merged. When the item has no ItemDetails row, the
                ' source is empty and ChkCessOnMrp has no row to display.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemDetails WHERE itemID = " & obs.Current("hID").ToString)
                ChkCessOnMrp.SetBind(obs1, "YN1")

                ' Applies the same QR settings a second time just before the first barcode text is
                ' set.
                BarCodeControl1.Symbology = symb
                symb.CompactionMode = QRCodeCompactionMode.Byte
                symb.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.M
                symb.Version = QRCodeVersion.AutoVersion
                UpdateBarcode()

            End If

        Catch ex As Exception
            ' A failure anywhere in the Try block skips every later step, so combos or bindings
            ' after the failing line are left unset.
            Call clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub


    Private Sub frmItems1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Esc reaches btnExit through CancelButton. CancelByEsc is also turned on for oAEM1,
            ' and the four buttons are handed to it for its neutral state.
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
            With RecNavigator1
                .SetConnString()
                ' Hides rows with hID 20 or lower and inactive items. btnFind passes this same
                ' filter to the search dialog, so the search offers only rows the navigator can
                ' show.
                .TableParent.Filter = "hID>20 AND is_inactive = 'False'"
                ' obs is filled by the navigator from "items" and keyed on hID. All the bindings
                ' above read from it.
                Call .SetPARENT(obs, "items", "hID")
            End With
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' On entering add mode, the HSN of the record still on screen is kept for OnAddEdit to
    ''' prefill; with no records it becomes an empty string. When SupportCST is off, the four cess
    ''' inputs are disabled, and nothing in this form turns them back on.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            If oAEM1.addmode Then
                If obs.Count > 0 Then
                    OldHSN = obs.Current("hsn")
                Else
                    OldHSN = ""
                End If

            End If

            If Not ModuleMain1.oOPTION1.SupportCST Then
                txtCessPercent.Enabled = False
                txtNBCC.Enabled = False
                txtAddlCess.Enabled = False
                cboAddlCessOn.Enabled = False
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Written only by AfterModeChange in add mode and read only by OnAddEdit. An empty value means
    ''' no HSN is prefilled.
    ''' </summary>
    Private OldHSN As String = ""
    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit

        Try
            If oAEM1.addmode Then
                ' Add-mode defaults. The unit is cleared and then set to the configured default
                ' unit. Manufacturer and bin get fixed ListMaster hIDs. The tax combo gets the
                ' TaxPercent option, which is matched against ListMaster hID values.
                cboUnit.SelectedIndex = -1
                cboMFG.SelectedValue = 79
                cboBin.SelectedValue = 78
                cboTaxType.SelectedValue = ModuleMain1.oOPTION1.TaxPercent
                cboUnit.SelectedValue = ModuleMain1.oOPTION1.DefaultUnit
                ' Prefill happens only for a non-empty HSN. For example, if the previous item
                ' showed "3004", the new item starts with "3004" in txtHSN, and the user can still
                ' change it.
                If Len(OldHSN) > 0 Then
                    txtHSN.Text = OldHSN
                End If
                Me.Refresh()
            End If


            ' Focus moves to the name in both add and edit mode, because only the Refresh sits
            ' inside the add-mode branch.
            txtNM.Focus()

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order (name, unit, manufacturer, tax type) and stop at the first
    ''' failure, which gets one message and focus. For example, an empty name together with no unit
    ''' shows only "Name Blank". Setting e.Cancel stops oAEM1 from going on to the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            ' valid starts False and only the final Else makes it True, so any branch that fails
            ' cancels the save.
            Dim valid As Boolean = False
            If (txtNM.Text.Trim = "") Then
                Call Msg.Show("Name Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Information)
                valid = False
                txtNM.Focus()
            ElseIf cboUnit.SelectedValue < 1 Then
                Call Msg.Show("Unit Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Information)
                valid = False
                cboUnit.Focus()
            ElseIf cboMFG.SelectedValue < 1 Then
                Call Msg.Show("Manufacturer Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Information)
                valid = False
                cboMFG.Focus()
            ElseIf cboTaxType.SelectedValue < 1 Then
                Call Msg.Show("Taxtype Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Information)
                valid = False
                cboTaxType.Focus()
            Else
                valid = True
            End If
            e.Cancel = Not valid 'fail

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            ' Builds the inputs for usp_AddItems from the controls. underGroupID and
            ' PrimaryLavelID are fixed at 2, hasComponent, is_ledger and isReadonly at 0, and
            ' itemcode is an empty string. Bit inputs receive the "True"/"False" text of the check
            ' boxes.
            Dim oParam = oSQL.Paramertic.MkParam3Collection
            Dim nm As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim itemAlias As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemAlias", SqlDbType.NVarChar, txtAlias.Text.Trim.ToString, ParameterDirection.Input)
            Dim packing As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@packing", SqlDbType.NVarChar, txtPacking.Text.Trim.ToString, ParameterDirection.Input)
            Dim hsn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hsn", SqlDbType.NVarChar, txtHSN.Text.Trim.ToString, ParameterDirection.Input)
            Dim sapcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@sapcode", SqlDbType.NVarChar, txtBarcode.Text.Trim.ToString, ParameterDirection.Input)
            Dim nccd As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nccd", SqlDbType.Decimal, txtNBCC.Value, ParameterDirection.Input)
            Dim cess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cess", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim unitID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@unitID", SqlDbType.Int, cboUnit.SelectedValue.ToString, ParameterDirection.Input)
            Dim mfgID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mfgID", SqlDbType.Int, cboMFG.SelectedValue.ToString, ParameterDirection.Input)
            Dim taxID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@taxID", SqlDbType.Int, cboTaxType.SelectedValue.ToString, ParameterDirection.Input)
            Dim DrugType As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrugType", SqlDbType.NVarChar, txtDrugType.Text.Trim.ToString, ParameterDirection.Input)
            Dim is_inactive As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_inactive", SqlDbType.Bit, chkInactive.Checked.ToString, ParameterDirection.Input)
            Dim itemcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemcode", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim BinID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, cboBin.SelectedValue.ToString, ParameterDirection.Input)

            Dim create_user As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim underGroupID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim PrimaryLavelID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim maintainBatch As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@maintainBatch", SqlDbType.Bit, ChkMaintainBatch.Checked.ToString, ParameterDirection.Input)
            Dim hasComponent As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hasComponent", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim is_ledger As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim isReadonly As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isReadonly", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim AddlCess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCess", SqlDbType.Decimal, txtAddlCess.Value, ParameterDirection.Input)
            Dim AddlCessOn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessOn", SqlDbType.NVarChar, cboAddlCessOn.Text.Trim.ToString, ParameterDirection.Input)

            ' Parameters are appended in this order after whatever MkParam3Collection starts the
            ' collection with.
            oParam.Add(nm)
            oParam.Add(itemAlias)
            oParam.Add(packing)
            oParam.Add(hsn)
            oParam.Add(sapcode)
            oParam.Add(nccd)
            oParam.Add(cess)
            oParam.Add(unitID)
            oParam.Add(mfgID)
            oParam.Add(taxID)
            oParam.Add(DrugType)
            oParam.Add(is_inactive)
            oParam.Add(itemcode)
            oParam.Add(BinID)
            oParam.Add(create_user)
            oParam.Add(underGroupID)
            oParam.Add(PrimaryLavelID)
            oParam.Add(maintainBatch)
            oParam.Add(hasComponent)
            oParam.Add(is_ledger)
            oParam.Add(isReadonly)
            oParam.Add(AddlCess)
            oParam.Add(AddlCessOn)

            ' After the call, oParam(0) is read as a success flag and oParam(2) as the text shown
            ' when it is false. Only a success refreshes the barcode text.
            oSQL.Paramertic.RunStored("usp_AddItems", oParam)
            If CBool(oParam(0).Value) = False Then
                MessageBox.Show(oParam(2).Value.ToString)
            Else
                UpdateBarcode()
            End If

        Catch oErr As Exception
            Call ShowError(oErr)
        End Try
    End Sub

    ''' <summary>
    ''' The permission check is outside the Try, so a refusal cancels the edit before the current
    ''' row is read.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditItem = False Then
            MessageBox.Show("You are not authorised to edit item")
            e.Cancel = True
            Exit Sub
        End If

        Try
            ' Rows flagged isReadonly cannot be edited. The comparison with True is late-bound on
            ' the row value.
            If obs.Current("isReadonly") = True Then
                MessageBox.Show("This is an reserve account edit is not possible")
                e.Cancel = True
                Exit Sub
            End If
            e.Cancel = False
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            Dim oParam = oSQL.Paramertic.MkParam3Collection
            Dim nm As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim itemAlias As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemAlias", SqlDbType.NVarChar, txtAlias.Text.Trim.ToString, ParameterDirection.Input)
            Dim packing As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@packing", SqlDbType.NVarChar, txtPacking.Text.Trim.ToString, ParameterDirection.Input)
            Dim hsn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hsn", SqlDbType.NVarChar, txtHSN.Text.Trim.ToString, ParameterDirection.Input)
            Dim sapcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@sapcode", SqlDbType.NVarChar, txtBarcode.Text.Trim.ToString, ParameterDirection.Input)
            Dim nccd As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nccd", SqlDbType.Decimal, txtNBCC.Value, ParameterDirection.Input)
            Dim cess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cess", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim unitID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@unitID", SqlDbType.Int, cboUnit.SelectedValue.ToString, ParameterDirection.Input)
            Dim mfgID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mfgID", SqlDbType.Int, cboMFG.SelectedValue.ToString, ParameterDirection.Input)
            Dim taxID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@taxID", SqlDbType.Int, cboTaxType.SelectedValue.ToString, ParameterDirection.Input)
            Dim DrugType As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrugType", SqlDbType.NVarChar, txtDrugType.Text.Trim.ToString, ParameterDirection.Input)
            Dim is_inactive As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_inactive", SqlDbType.Bit, chkInactive.Checked.ToString, ParameterDirection.Input)
            ' The @itemcode value is taken from cboAddlCessOn's text.
            Dim itemcode As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemcode", SqlDbType.NVarChar, cboAddlCessOn.Text.Trim.ToString, ParameterDirection.Input)
            Dim BinID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, cboBin.SelectedValue.ToString, ParameterDirection.Input)
            Dim create_user As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim underGroupID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim PrimaryLavelID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim maintainBatch As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@maintainBatch", SqlDbType.Bit, ChkMaintainBatch.Checked.ToString, ParameterDirection.Input)
            Dim hasComponent As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hasComponent", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim is_ledger As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim isReadonly As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isReadonly", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim hID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim AddlCess As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCess", SqlDbType.Decimal, txtAddlCess.Value, ParameterDirection.Input)
            Dim AddlCessOn As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessOn", SqlDbType.NVarChar, cboAddlCessOn.Text.Trim.ToString, ParameterDirection.Input)

            oParam.Add(nm)
            oParam.Add(itemAlias)
            oParam.Add(packing)
            oParam.Add(hsn)
            oParam.Add(sapcode)
            oParam.Add(nccd)
            oParam.Add(cess)
            oParam.Add(unitID)
            oParam.Add(mfgID)
            oParam.Add(taxID)
            oParam.Add(DrugType)
            oParam.Add(is_inactive)
            oParam.Add(itemcode)
            oParam.Add(BinID)
            oParam.Add(create_user)
            oParam.Add(underGroupID)
            oParam.Add(PrimaryLavelID)
            oParam.Add(maintainBatch)
            oParam.Add(hasComponent)
            oParam.Add(is_ledger)
            oParam.Add(isReadonly)
            oParam.Add(hID)
            oParam.Add(AddlCess)
            oParam.Add(AddlCessOn)
            oSQL.Paramertic.RunStored("usp_UpdateItems", oParam)
            ' Same result convention as the add save: oParam(0) is the flag and oParam(2) the
            ' message.
            If CBool(oParam(0).Value) = False Then
                MessageBox.Show(oParam(2).Value.ToString)
            Else
                UpdateBarcode()
            End If

        Catch oErr As Exception
            Call ShowError(oErr)
        End Try
        ' The cess-on-MRP flag is written to ItemDetails separately from the stored procedure.
        ' This happens after the Try above whether or not the update succeeded. If the item has no
        ' ItemDetails row, one is inserted with YN1 = 1; otherwise YN1 is updated. When the box is
        ' unchecked, nothing is written here.
        If ChkCessOnMrp.Checked = True Then
            ' The result of GetValue is compared with 0 through late binding. For example, 0
            ' existing rows leads to the insert and 1 leads to the update.
            If oSQL.Run.GetValue("SELECT COUNT(ItemID) FROM ItemDetails WHERE ItemID = " & obs.Current("hID").ToString()) = 0 Then
                Try

                    ' The values argument is a comma-joined text. For hID 145 it is "145,1".
                    Call oSQL.Run.InsertCommand("ItemDetails", "itemID,YN1", obs.Current("hID").ToString() & ",1")
                Catch ex As Exception
                    Call ShowError(ex)
                End Try

            Else
                ' The UPDATE is assembled from its table, SET and WHERE parts and run as SQL text.
                ' It changes only YN1 on the current item's ItemDetails row.
                Dim oUpdateSql As sUpdateSQL
                Try
                    oUpdateSql.TABLEc = "ItemDetails"
                    oUpdateSql.SETc = oLIB.GetExpr("YN1", ChkCessOnMrp.Checked.ToString)
                    oUpdateSql.WHEREc = "itemID = " & obs.Current("hID").ToString()
                    Call oSQL.Run.UpdateCommand(oUpdateSql.GetSql)
                Catch ex As Exception
                    Call ShowError(ex)
                End Try
            End If
        End If
    End Sub


    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        ' Holds the number of ItemTran rows that reference the current item.
        Dim delResult As Integer

        ' Permission is checked outside the Try, so a refusal cancels the delete before any query
        ' runs.
        If LocalUsrRole.DeleteItem = False Then
            MessageBox.Show("You are not authorised to delete item")
            e.Cancel = True
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then
                ' Any transaction row blocks the delete. For example, a count of 3 cancels it, and
                ' only 0 lets oAEM1 continue to OnDel. An empty obs also cancels.
                delResult = oSQL.Run.GetValue("SELECT COUNT(ItemID) FROM ItemTran WHERE ItemID = " & obs.Current("hID").ToString())
                If delResult > 0 Then
                    Msg.Show("Transaction present delete not possible", Me.Text, eMsgBtns.OK, eMsgIcon.Information)
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No record")

                e.Cancel = True
            End If

        Catch oErr As Exception
            Call ShowError(oErr)
        End Try


    End Sub


    ''' <summary>
    ''' Asks for confirmation with the item name appended and No as the default button. Only a Yes
    ''' answer deletes the items row by hID. UpdateBarcode runs after the Try whatever the answer or
    ''' outcome was.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim u As String = ""
            u = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If Msg.Show("Want to delete this record ?" & u, "items", eMsgBtns.YesNo, eMsgIcon.Question, eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                ' Only the items row is deleted here; its ItemDetails row is not touched in this
                ' handler.
                Call oSQL.Run.DeleteCommand("items", GetExpr("hID", obs.Current("hID")))
            Else
                e.Cancel = True 'abort deleting
            End If

        Catch oErr As Exception
            Call ShowError(oErr)
        End Try
        UpdateBarcode()
    End Sub
#Region "sub/fun"

    'cboMFG
    Private Sub lblMFG_DoubleClick(sender As Object, e As EventArgs) Handles lblMFG.DoubleClick
        ' Remembers the chosen manufacturer, opens ListMaster modally, then reloads the list. The
        ' reload replaces the data source and drops the selection, so the saved hID is put back
        ' afterwards. A saved value of 0 means nothing was chosen, and the combo is cleared.
        Dim valZ As Integer = 0
        If cboMFG.SelectedValue > 0 Then
            valZ = cboMFG.SelectedValue
        Else
            valZ = 0
        End If

        Try
            Dim ob As New ListMaster
            Call ob.ShowDialog()
            ob.Dispose()
            ob = Nothing
            ' Uses the same query as the initial load, so the list keeps the same rows and order.
            cboMFG.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=3 ORDER BY nm")
        Catch oErr As Exception
            Call ShowError(oErr)
        End Try

        If valZ = 0 Then
            cboMFG.SelectedIndex = -1
        Else
            cboMFG.SelectedValue = valZ
        End If
        ' After the modal dialog closes, the form is made fully opaque again, activated and
        ' redrawn.
        Me.Opacity = 1.0R
        Me.Activate()
        Me.Refresh()


    End Sub
    'cboUnit
    Private Sub lblUnit_DoubleClick(sender As Object, e As EventArgs) Handles lblUnit.DoubleClick

        ' Same save, dialog, reload and restore sequence as the manufacturer label, applied to the
        ' units list with Units_Simple as the dialog.
        Dim valZ As Integer = 0
        If cboUnit.SelectedValue > 0 Then
            valZ = cboUnit.SelectedValue
        Else
            valZ = 0
        End If
        Try
            Dim ob As New Units_Simple
            Call ob.ShowDialog()
            ob.Dispose()
            ob = Nothing
            cboUnit.DataSource = oSQL.openQuery("select UnitSymbol,hID from units ORDER BY UnitSymbol")
        Catch oErr As Exception
            Call ShowError(oErr)
        End Try

        If valZ = 0 Then
            cboUnit.SelectedIndex = -1
        Else
            cboUnit.SelectedValue = valZ
        End If
        Me.Opacity = 1.0R
        Me.Activate()
        Me.Refresh()
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            ' The search lists the nm column of the navigator's table with its current filter.
            ' Nothing means the dialog was closed without a choice; otherwise the navigator moves
            ' to the returned key.
            Dim mPK As Object = Dialogs.Search.ShowListed(RecNavigator1.TableName, RecNavigator1.IdField, "nm", Me.Text, RecNavigator1.TableParent.Filter)
            If Not (mPK Is Nothing) Then
                With RecNavigator1
                    Call .GotoID(mPK)
                End With
            End If
        Catch oErr As Exception
            Call ShowError(oErr)
        End Try
    End Sub
#End Region
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd

        ' Refusing here cancels add mode before any field is cleared or defaulted.
        If LocalUsrRole.AddItem = False Then
            MessageBox.Show("You are not authorised to add item")
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub frmItems1_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Nothing happens when obs is empty, even if myItemid is set.
        If obs.Count > 0 Then
            If _myItemid > 0 Then
                ' The lookup queries items directly, without the navigator's hID and inactive
                ' filter. A non-Nothing result is taken to mean the item exists.
                Dim ACCiD = oSQL.Run.GetValue("SELECT hID FROM items where hID =" & _myItemid.ToString)
                If Not (ACCiD Is Nothing) Then
                    With RecNavigator1
                        Call .GotoID(ACCiD)
                    End With
                End If
            End If
            ' Runs whether or not a jump happened, so the barcode always matches the record shown.
            UpdateBarcode()
        End If
    End Sub

    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        ' ItemDetails and the barcode are reloaded here only when obs holds more than one row.
        If obs.Count > 1 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemDetails WHERE itemID = " & obs.Current("hID").ToString)
            UpdateBarcode()

        End If
    End Sub

    ''' <summary>
    ''' Both barcode controls get the current hID as text; for example, hID 145 gives "145". With no
    ''' rows both are cleared.
    ''' </summary>
    Private Sub UpdateBarcode()
        If obs.Count > 0 Then
            BarCodeControl1.Text = obs.Current("hID").ToString
            BarCodeControl2.Text = obs.Current("hID").ToString
        Else
            BarCodeControl1.Text = ""
            BarCodeControl2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Left-click preview of the item list report, with the group tree and its toggle button
    ''' hidden.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim sAttrib As sCrystalAttribs
        Call sAttrib.SetDefault()
        sAttrib.WinTitle = "Items List"
        sAttrib.DisplayGroupTree = False
        sAttrib.ShowGroupTreeButton = False
        Call HisabSAP.Reports.Preview("ItemlistReport.rpt", sAttrib)
    End Sub


    Private Sub txtBarcode_GotFocus(sender As Object, e As EventArgs) Handles txtBarcode.GotFocus
        ' Selecting the whole text means typed or scanned input replaces the old code instead of
        ' adding to it.
        txtBarcode.SelectAll()
    End Sub

    Private Sub txtBarcode_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBarcode.KeyDown
        If obs.Count > 0 Then
            Try
                ' F1 fills the code with the current hID, the same text the barcode controls show.
                ' For example, on item 145 it becomes "145".
                If e.KeyCode = Keys.F1 Then
                    txtBarcode.Text = obs.Current("hID").ToString
                End If
            Catch ex As Exception
                Call ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Right-click exports BarCodeControl2 as an image and saves it as a PNG under the photos
    ''' folder of HisabHome. The file name is fixed, so each print overwrites the previous image.
    ''' The path is passed in a list as the fourth argument to the Barcode.rpt preview.
    ''' </summary>
    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                If obs.Count > 0 Then

                    Dim arrList As New ArrayList
                    Dim ibmp As System.Drawing.Image = BarCodeControl2.ExportToImage()

                    Dim strLogoFile As String = ""
                    strLogoFile = HisabSys.SystemData.Master.HisabHome & "photos\" & "zenlalor1.png"
                    ibmp.Save(strLogoFile, System.Drawing.Imaging.ImageFormat.Png)
                    arrList.Add(strLogoFile)



                    Dim sAttrib As sCrystalAttribs
                    Call sAttrib.SetDefault()
                    sAttrib.WinTitle = "Items"
                    sAttrib.DisplayGroupTree = False
                    sAttrib.ShowGroupTreeButton = False

                    Call HisabSAP.Reports.Preview("Barcode.rpt", sAttrib, , arrList)
                End If
            Catch ex As Exception
                ' Any failure while exporting, saving or previewing only returns focus to the
                ' form, with no message.
                Me.Focus()
                Exit Sub
            Finally
            End Try
            Me.Focus()
        End If
    End Sub

End Class
End Namespace
