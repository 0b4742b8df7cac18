' Maintains compound units, each built from two existing units and a conversion ratio, stored as
' `Units` rows with `IsCompound` set. `obs` holds the compound rows shown in `ListBox1` and the
' edit fields, while `obs1` and `obs2` feed the two unit dropdowns from the full `Units` table.
' Add, edit and delete run through `OAEM1` events: `BeforeSave` validates, the save handlers call
' stored procedures, and each path reloads `obs` through `RefreshList`. Leaving either dropdown or
' the ratio box rebuilds the symbol text from those three values.
Imports HisabSys
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.oLIB.DataManage
Imports HisabSys.oLIB
Imports HisabSys.DataMaster
Imports HisabGST.HisabError
Namespace HisabGST
Public Class Units_Compound
    ''' <summary>
    ''' Compound rows only (`IsCompound&lt;&gt;0`), ordered by `UnitSymbol`; the list box and the
    ''' symbol, ratio and unit editors are all bound to this source.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' Separate sources for the two dropdowns: if both shared one `BindingSource`, picking a unit
    ''' in one combo would move the other to the same row.
    ''' </summary>
    Private obs1 As New BindingSource
    Private obs2 As New BindingSource
    ''' <summary>
    ''' Last symbol built by `CreateUnitSymbol`, kept alongside the copy written into `txtSymbol`.
    ''' </summary>
    Private strSymbol As String = ""
    Private Sub Units_Compound_DE() Handles Me.DE
        Try

            ' Every unit, simple or compound, can be picked as a part, so both dropdown lists come
            ' from the whole table.
            obs1.DataSource = openQuery("SELECT * FROM Units ORDER BY UnitSymbol")
            obs2.DataSource = openQuery("SELECT * FROM Units ORDER BY UnitSymbol")
            With cboFirstUnit
                .DataSource = obs1
                .DisplayMember = "UnitSymbol"
                .ValueMember = "hID"
                ' Starts with no unit chosen, so `SelectedValue` stays `Nothing` until the user
                ' picks one; `BeforeSave` relies on that.
                .SelectedIndex = -1
            End With
            With cboSecondUnit
                .DataSource = obs2
                .DisplayMember = "UnitSymbol"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            With ListBox1
                .DataSource = obs
                .DisplayMember = "UnitSymbol"
            End With

            ' The ratio box takes its number of decimal places from the program's quantity
            ' setting.
            txtConversion.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtSymbol.SetBindTrim(obs, "UnitSymbol", False)
            txtConversion.SetBindTrim(obs, "ConversionRatio", False)

            ' Ties each dropdown to the `FirstUnit` or `SecondUnit` column of the current compound
            ' row, in addition to its own list source.
            SetBIND(cboFirstUnit, obs, "FirstUnit")
            SetBIND(cboSecondUnit, obs, "SecondUnit")
            ' Puts the editors on the first compound row; when no compound units exist yet the
            ' move is skipped.
            If obs.Count > 0 Then obs.MoveFirst()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Holds the `hID` of the row being deleted only while `OnDel` runs; it is set back to 0
    ''' afterwards.
    ''' </summary>
    Private tmpID As Integer = 0
    Private Sub Units_Compound_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' With `CancelButton` set, pressing Esc clicks `btnExit`, which closes the form.
            CancelButton = btnExit
            With OAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)

                .CancelByEsc = True
                .setTagInvert(ListBox1)
            End With

            Dim StatusInfo As New ToolStripStatusLabel
            ' Same query as `RefreshList`, filling `obs` with the compound units.
            obs.DataSource = openQuery("SELECT * FROM Units WHERE IsCompound<>0 ORDER BY UnitSymbol")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
#Region "oAEM1"
    Private Sub oAEM1_AfterModeChange() Handles OAEM1.AfterModeChange
        Try
            If OAEM1.addmode Then
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OAEM1.OnAddEdit
        Try
            If OAEM1.addmode Then
                ' A new record would otherwise open with the units of the row that was on screen,
                ' so both dropdowns are cleared in add mode.
                cboFirstUnit.SelectedIndex = -1
                cboSecondUnit.SelectedIndex = -1
            End If
            txtSymbol.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OAEM1.BeforeSave
        Try

            Dim isValid As Boolean = False
            ' The checks run in order and stop at the first blank field, putting focus back on
            ' that field. A unit counts as chosen only when it is one of the list's units.
            If cboFirstUnit.SelectedValue Is Nothing Then
                Msg.Show("Name Blank", Me.Text, , Msg.eMsgIcon.Exclamation)
                isValid = False
                cboFirstUnit.Focus()
            ElseIf cboSecondUnit.SelectedValue Is Nothing Then
                Msg.Show("Second Unit Blank", Me.Text, , Msg.eMsgIcon.Exclamation)
                isValid = False
                cboSecondUnit.Focus()
            ElseIf txtSymbol.Text.ToString = "" Then
                Msg.Show("'Symbol Blank", Me.Text, , Msg.eMsgIcon.Exclamation)
                isValid = False
                txtSymbol.Focus()
            Else
                isValid = True
            End If
            ' Cancelling here stops the save; `isValid` is true only when all three checks pass.
            e.Cancel = Not isValid
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OAEM1.OnAddSave
        Try
            ' The list returned already holds entries ahead of the ones added below; after the
            ' call the first is read as the success flag and the third as the message text.
            Dim oParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' Name and symbol both get the trimmed symbol text, so a compound unit's name always
            ' equals its symbol.
            Dim pUnitName As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitName", SqlDbType.NVarChar, txtSymbol.Text.Trim.ToString, ParameterDirection.Input)
            Dim pUnitSymbol As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitSymbol", SqlDbType.NVarChar, txtSymbol.Text.Trim.ToString, ParameterDirection.Input)
            Dim pUnitType As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitType", SqlDbType.NVarChar, "Inventory", ParameterDirection.Input)
            Dim pIsCompound As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@IsCompound", SqlDbType.Bit, 1, ParameterDirection.Input)
            ' `BeforeSave` has already ensured `SelectedValue` is set, so `ToString` here gives
            ' the chosen unit's `hID`.
            Dim pFirstUnit As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@FirstUnit", SqlDbType.Int, cboFirstUnit.SelectedValue.ToString, ParameterDirection.Input)
            ' The ratio is passed as the box's text and left to the parameter to convert to
            ' decimal.
            Dim pConversionRatio As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ConversionRatio", SqlDbType.Decimal, txtConversion.Text.ToString, ParameterDirection.Input)
            Dim pSecondUnit As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SecondUnit", SqlDbType.Int, cboSecondUnit.SelectedValue.ToString, ParameterDirection.Input)

            ' The current user from `oLIB.update_by` is recorded as the creator.
            Dim pUpdateUser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            oParam.Add(pUnitName)
            oParam.Add(pUnitSymbol)
            oParam.Add(pUnitType)
            oParam.Add(pIsCompound)
            oParam.Add(pFirstUnit)
            oParam.Add(pConversionRatio)
            oParam.Add(pSecondUnit)

            oParam.Add(pUpdateUser)

            DataMaster.oSQL.Paramertic.RunStored("usp_AddCompoundUnit", oParam)
            ' A false flag means the procedure refused the row: its message is shown and
            ' `e.Cancel` reports the failed save back to `OAEM1`.
            If oParam(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oParam(2).Value.ToString)
                e.Cancel = True
            Else
                RefreshList()
                ' After the reload the rows are back in `UnitSymbol` order, and the cursor goes to
                ' the last of them.
                obs.MoveLast()
                Me.Refresh()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OAEM1.BeforeEdit
    End Sub
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OAEM1.BeforeDel
    End Sub
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OAEM1.OnEditSave
        Try

            Dim oParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim pUnitName As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitName", SqlDbType.NVarChar, txtSymbol.Text.Trim.ToString, ParameterDirection.Input)
            Dim pUnitSymbol As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitSymbol", SqlDbType.NVarChar, txtSymbol.Text.Trim.ToString, ParameterDirection.Input)
            Dim pUnitType As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitType", SqlDbType.NVarChar, "Inventory", ParameterDirection.Input)
            Dim pIsCompound As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@IsCompound", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim pFirstUnit As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@FirstUnit", SqlDbType.Int, cboFirstUnit.SelectedValue.ToString, ParameterDirection.Input)
            Dim pConversionRatio As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ConversionRatio", SqlDbType.Decimal, txtConversion.Text.ToString, ParameterDirection.Input)
            Dim pSecondUnit As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SecondUnit", SqlDbType.Int, cboSecondUnit.SelectedValue.ToString, ParameterDirection.Input)

            ' On edit the user is sent as `@edit_user` rather than `@create_user`.
            Dim pUpdateUser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            ' Identifies the row being changed by the `hID` of the current `obs` row.
            Dim pID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID").ToString, ParameterDirection.Input)
            oParam.Add(pUnitName)
            oParam.Add(pUnitSymbol)
            oParam.Add(pUnitType)
            oParam.Add(pIsCompound)
            oParam.Add(pFirstUnit)
            oParam.Add(pConversionRatio)
            oParam.Add(pSecondUnit)

            oParam.Add(pUpdateUser)
            oParam.Add(pID)

            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateCompoundUnit", oParam)
            ' Outcome handling matches `OnAddSave`, except the cursor is not moved after the
            ' reload.
            If oParam(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oParam(2).Value.ToString)
                e.Cancel = True
            Else
                RefreshList()
                Me.Refresh()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OAEM1.OnDel
        Try

            Dim sValue As String = ""
            ' Shows the symbol of the row about to be deleted in the confirmation text.
            sValue = vbCrLf & vbCrLf & "Name: " & txtSymbol.Text.ToString
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If Msg.Show("Want to delete this record ?" & sValue, "Units", Msg.eMsgBtns.YesNo) = eYesNoANS.Yes Then
                tmpID = obs.Current("hID")
                ' Deletes directly from `Units` by `hID`, without the stored-procedure outcome
                ' check used by add and edit.
                Run.DeleteCommand("Units", oLIB.GetExpr("hID", tmpID))
            Else
                e.Cancel = True
            End If
            ' Runs whether or not the user confirmed, so the list is reloaded and moved to its
            ' last row even after a cancelled delete.
            tmpID = 0
            RefreshList()
            obs.MoveLast()
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Replacing `DataSource` rebinds the list box and every editor bound to `obs` to freshly read
    ''' rows; on a query failure the error is shown and the old data stays.
    ''' </summary>
    Private Sub RefreshList()
        Try
            obs.DataSource = openQuery("SELECT * FROM Units WHERE IsCompound<>0 ORDER BY UnitSymbol")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the symbol as first unit, " of ", ratio, then second unit. For example, `Box`, `12`
    ''' and `Pcs` give "Box of 12 Pcs". The result overwrites whatever is in `txtSymbol`, so a
    ''' hand-typed symbol is lost the next time any of the three controls is validated.
    ''' </summary>
    Private Sub CreateUnitSymbol()
        Try
            strSymbol = cboFirstUnit.Text.Trim & " of " & txtConversion.Text.Trim & " " & cboSecondUnit.Text.Trim
            txtSymbol.Text = strSymbol
            txtSymbol.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' `Validated` fires after focus leaves the control and validation succeeds, so the symbol is
    ''' rebuilt each time the user moves past a dropdown or the ratio box.
    ''' </summary>
    Private Sub cboFirstUnit_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFirstUnit.Validated
        CreateUnitSymbol()
    End Sub

    Private Sub cboSecondUnit_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSecondUnit.Validated
        CreateUnitSymbol()
    End Sub

    Private Sub txtConversion_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConversion.Validated
        CreateUnitSymbol()
    End Sub

    Private Sub Label2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        Try
            ' Opens the simple-unit form modally and disposes it once it closes.
            Dim f As New Units_Simple : f.ShowDialog() : f.Dispose() : f = Nothing
            ' Reloads both dropdown lists so units added in the simple-unit form can be picked;
            ' this also clears both selections.
            obs1.DataSource = openQuery("SELECT * FROM Units ORDER BY UnitSymbol")
            obs2.DataSource = openQuery("SELECT * FROM Units ORDER BY UnitSymbol")
            With cboFirstUnit
                .DataSource = obs1
                .DisplayMember = "UnitSymbol"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            With cboSecondUnit
                .DataSource = obs2
                .DisplayMember = "UnitSymbol"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
