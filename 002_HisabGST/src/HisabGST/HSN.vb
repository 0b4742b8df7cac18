' Maintains the ItemHSN table of HSN codes with their tax type, unit and description. On load it
' rebuilds that table from the item codes and binds its rows through one BindingSource to the text
' boxes, combos and list, while the oAEM1 mode manager drives add, edit and delete. Saves pass
' BeforeSave validation, then write straight to the database and re-query the list. Changing a
' row's code, or using the Replace button, also rewrites matching item codes and drops ItemHSN
' rows that held the old code. BeforeEdit must run before OnEditSave, because the code it captures
' decides whether that rewrite happens.
Imports HisabSys
Imports HisabSys.AEM
Namespace HisabGST
Public Class HSN
    Private obs As New BindingSource
    Private strhGUID As String = ""
    ''' <summary>
    ''' Code shown in txtHSN when editing starts; OnEditSave compares it with the saved code to
    ''' decide whether item codes must be rewritten.
    ''' </summary>
    Private HSNBeforeChange As String = ""
    Private Sub HSN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(ListBox1)
                .setTagInvert(CboOldHSN)
                .setTagInvert(CboNewHSN)
                .setTagInvert(btnReplace)

            End With

            Dim uptd As New ToolStripStatusLabel
            ' Company database name; for example, a current code of 5 gives hisab5, which
            ' qualifies the ItemHSN and items tables below.
            Dim UpdateConString As String = "hisab" & HisabSys.SystemData.Company.Master.CurCode.ToString
            Dim SqlStr As String = ""
            ' ItemHSN is emptied and rebuilt on every load, and the insert fills only HSN, tax and
            ' unit, so descriptions and rows added on this form are replaced the next time the
            ' form opens.
            SqlStr = "DELETE FROM " & UpdateConString & ".dbo.ItemHSN"
            DataMaster.oSQL.Run.NonQuery(SqlStr, eConnString.MasterBusiness)
            ' The HSN is the first eight characters of the trimmed item code, e.g. '12345678AB'
            ' gives '12345678'; DISTINCT covers HSN, tax and unit together, so one HSN with two
            ' different tax or unit pairs yields two rows.
            SqlStr = "INSERT INTO " & UpdateConString & ".dbo.ItemHSN(HSN,TaxGUID,UnitGUID) SELECT distinct SUBSTRING(ltrim(rtrim((itemcode))),1,8),TaxGUID,UnitGUID FROM " & UpdateConString & ".dbo.items" & " WHERE SUBSTRING(ltrim(rtrim((itemcode))),1,8) not in (select HSN from " & UpdateConString & ".dbo.ItemHSN)"
            DataMaster.oSQL.Run.NonQuery(SqlStr)
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemHSN ORDER BY HSN")
            ' MoveFirst is called only when rows exist; with an empty table the bound controls
            ' stay blank.
            If obs.Count > 0 Then
                obs.MoveFirst()
            End If


            ' SelectedIndex -1 leaves nothing chosen until a bound row supplies a SelectedValue.
            With cboUnit
                .DataSource = DataMaster.oSQL.openQuery("select UnitSymbol,UnitGUID from units ORDER BY UnitSymbol", eConnString.BussinessOrData)
                .DisplayMember = "UnitSymbol"
                .ValueMember = "UnitGUID"
                .SelectedIndex = -1
            End With

            With cboTaxType
                .DataSource = DataMaster.oSQL.openQuery("select nm,accGUID from TaxType ORDER BY nm", eConnString.BussinessOrData)
                .DisplayMember = "nm"
                .ValueMember = "accGUID"
                .SelectedIndex = -1
            End With
            ' Both replace combos list every item code with its hID, but btnReplace uses only
            ' their text.
            With CboOldHSN
                .DataSource = DataMaster.oSQL.openQuery("select rtrim(itemcode) as itemcode,hID from items ORDER BY itemcode", eConnString.BussinessOrData)
                .DisplayMember = "itemcode"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            With CboNewHSN
                .DataSource = DataMaster.oSQL.openQuery("select rtrim(itemcode) as itemcode,hID from items ORDER BY itemcode", eConnString.BussinessOrData)
                .DisplayMember = "itemcode"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With


            ' Binding comes after the combos get their data sources, so SelectedValue can match
            ' the GUID columns of the current row.
            txtHSN.SetBindTrim(obs, "hsn", False)
            txtDescription.SetBindTrim(obs, "Description", False)
            cboUnit.SetBind(obs, "unitGUID", "SelectedValue", False)
            cboTaxType.SetBind(obs, "taxGUID", "SelectedValue", False)
            ' ListBox1 shares obs, so picking an entry moves the current row shown in the bound
            ' fields.
            With ListBox1
                .DataSource = obs
                .DisplayMember = "hsn"
            End With

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            If oAEM1.addmode Then
            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then

            End If
            ' Focus goes to the HSN box in both add and edit modes.
            txtHSN.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim ok As Boolean = False
            ' Description is checked before the HSN, so with both blank only the description
            ' message appears; either failure cancels the save through e.Cancel.
            If txtDescription.Text.ToString = "" Then
                oLIB.Msg.Show("Description Blank", Me.Text)
                ok = False
                txtDescription.Focus()
            ElseIf txtHSN.Text.ToString = "" Then
                oLIB.Msg.Show("HSN code blank", Me.Text)
                ok = False
                txtHSN.Focus()
            Else
                ok = True
            End If
            e.Cancel = Not ok
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim tbl As String = "ItemHSN"
            Dim Cols As String = "HSN,Description,taxGUID,unitGUID"
            ' A tax type and a unit must be selected, since their SelectedValue is converted to
            ' text here.
            Dim Values As String = oLIB.Strings.ToSave(txtHSN.Text.Trim.ToString) & "," & oLIB.Strings.ToSave(txtDescription.Text.Trim.ToString) & "," & oLIB.Strings.ToSave(cboTaxType.SelectedValue.ToString) & "," & oLIB.Strings.ToSave(cboUnit.SelectedValue.ToString)
            DataMaster.oSQL.Run.InsertCommand(tbl, Cols, Values)
            RefreshList()
            ' After re-querying, the cursor moves to the last row in HSN order.
            obs.MoveLast()
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' Runs before editing begins, capturing the code the row had.
        HSNBeforeChange = txtHSN.Text
    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel

    End Sub
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim id As Integer = 0
            ' The current row's hID identifies the record and is read before RefreshList replaces
            ' obs's data.
            id = obs.Current("hID")

            Dim ups As New sUpdateSQL
            ups.TABLEc = "ItemHSN"
            ups.SETc = oLIB.GetExpr("HSN", txtHSN.Text.ToString.Trim) & "," & oLIB.GetExpr("Description", txtDescription.Text.ToString.Trim) & "," & oLIB.GetExpr("taxGUID", cboTaxType.SelectedValue.ToString) & "," & oLIB.GetExpr("unitGUID", cboUnit.SelectedValue.ToString)
            ' For example, hID 42 gives WHERE hID=42, updating only that row.
            ups.WHEREc = "hID=" & id.ToString
            DataMaster.oSQL.Run.UpdateCommand(ups.GetSql)
            ' Only a changed code is passed on: the replace removes the old code's rows.
            If HSNBeforeChange.Trim <> txtHSN.Text.Trim Then ReplaceHSN(HSNBeforeChange, txtHSN.Text)
            RefreshList()
            obs.Current("UnitGUID") = strhGUID
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim AccName As String = ""
            AccName = vbCrLf & vbCrLf & "Name: " & txtHSN.Text.ToString

            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Button2 (No) is the default, so pressing Enter does not delete.
            Dim ans As eYesNoANS = oLIB.Msg.Show("Want to delete this record ?" & AccName, "HSN", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2)
            If ans = eYesNoANS.Yes Then
                Dim id As Integer = 0
                id = obs.Current("hID")
                DataMaster.oSQL.Run.DeleteCommand("ItemHSN", oLIB.GetExpr("hID", id, eDataType.Numeric), eConnString.BussinessOrData)

            Else
                ' Cancelling reports to oAEM1 that nothing was deleted; the list is still
                ' re-queried below in both cases.
                e.Cancel = True
            End If

            RefreshList()
            obs.MoveLast()
            Me.Refresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub RefreshList()
        Try
            ' Reassigning the data source refreshes every control bound to obs.
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemHSN ORDER BY HSN")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ReplaceHSN(ByVal BeforeChange As String, ByVal AfterChange As String)
        Dim ups As New sUpdateSQL
        ups.TABLEc = "items"
        ' Only items whose itemcode equals the old trimmed value change, e.g. replacing '1234'
        ' leaves '12345678' as it is.
        ups.SETc = oLIB.GetExpr("itemcode", AfterChange.ToString.Trim)
        ups.WHEREc = "itemcode=" & oLIB.Strings.ToSave(BeforeChange.ToString.Trim)
        DataMaster.oSQL.Run.UpdateCommand(ups.GetSql)
        ' The parameterised delete removes every ItemHSN row still holding the old code.
        ParamSql.Execute("DELETE FROM ItemHSN WHERE HSN = @HSN", DataMaster.oSQL.Paramertic.MkParam("@HSN", SqlDbType.NVarChar, BeforeChange.ToString.Trim))

        ' Re-binding here lets the Replace button show the result; OnEditSave re-queries once more
        ' afterwards.
        obs.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemHSN ORDER BY HSN")
        ListBox1.DataSource = obs

    End Sub

    Private Sub CButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        ' The combos' text, not their hID values, supplies both codes, so whatever text is in the
        ' boxes is used.
        ReplaceHSN(CboOldHSN.Text, CboNewHSN.Text)
        ' Both lists are reloaded because the item codes have just changed.
        With CboOldHSN
            .DataSource = DataMaster.oSQL.openQuery("select rtrim(itemcode) as itemcode,hID from items ORDER BY itemcode", eConnString.BussinessOrData)
            .DisplayMember = "itemcode"
            .ValueMember = "hID"
            .SelectedIndex = -1
        End With
        With CboNewHSN
            .DataSource = DataMaster.oSQL.openQuery("select rtrim(itemcode) as itemcode,hID from items ORDER BY itemcode", eConnString.BussinessOrData)
            .DisplayMember = "itemcode"
            .ValueMember = "hID"
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub HSN_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        CboOldHSN.Enabled = True
        CboNewHSN.Enabled = True
    End Sub
End Class
End Namespace
