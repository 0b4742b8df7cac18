' Maintains item groups in the items table through a form whose add, edit and delete flow is
' driven by the oAEM1 events. On load, a BindingSource (obs) is filled with the active rows and
' shared by the list box, the name text box and two combo boxes, so moving through the list
' updates every bound control. The save and delete handlers build SQL from the controls, run it,
' then call RefreshList to reload obs and the parent-group combo before moving to a row. The field
' strhGUID carries the GUID of the row being saved or deleted within one handler and is cleared
' afterwards.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Public Class ItemGroup

    Private obs As New BindingSource, obs1 As New BindingSource
    Private oACC1 As New oAccounts
    Private strhGUID As String = ""

    Private Sub ItemGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            ' Button roles and Esc-to-cancel are handed to oAEM1 before any data is loaded.
            With oAEM1
                .setTagInvert(btnFind) : .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            ' Concatenating False yields the text "False", so only rows whose is_inactive equals
            ' 'False' are loaded, sorted by name.
            obs.DataSource = oSQL.openQuery("SELECT * FROM items WHERE is_inactive = '" & False & "' ORDER BY nm")
            With cboUnderGroup
                ' Only rows with is_ledger above zero can be chosen as a parent group.
                .DataSource = oSQL.openQuery("select nm,itemGUID from items WHERE is_ledger>0 AND is_inactive = '" & False & "' ORDER BY nm")
                .DisplayMember = "nm" : .ValueMember = "itemGUID"
                ' Index -1 leaves no parent preselected until a bound row supplies underGroupGUID.
                .SelectedIndex = -1
            End With
            With cboYesNo
                .Items.AddRange(oACC1.aYesNo)
            End With
            txtNM.SetBindTrim(obs, "nm")

            oLIB.DataManage.SetBIND(cboUnderGroup, obs, "underGroupGUID", "SelectedValue", False)
            ' The position in the aYesNo list is the value stored in is_item_add, so the first
            ' entry stores 0, the second 1.
            oLIB.DataManage.SetBIND(cboYesNo, obs, "is_item_add", "SelectedIndex", False)

            ' Sharing obs means clicking a name moves the current row that the text box and combos
            ' display.
            With ListBox1
                .DataSource = obs
                .DisplayMember = "nm"

            End With
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            If oAEM1.addmode = True Then
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim BSflag As Boolean = False
            If (txtNM.Text.Trim = "") Then
                Call oLIB.Msg.Show("Name Blank", Me.Text, , oLIB.Msg.eMsgIcon.StopIcon)
                BSflag = False
                txtNM.Focus()
            ElseIf cboUnderGroup.SelectedValue = "" Then
                Call oLIB.Msg.Show("Under Group Blank", Me.Text, , oLIB.Msg.eMsgIcon.StopIcon)
                BSflag = False
                cboUnderGroup.Focus()
            Else
                BSflag = True
            End If
            ' Setting e.Cancel stops the save whenever either check failed.
            e.Cancel = Not BSflag
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            Dim tblName As String = "items"
            Dim fldList As String = "itemGUID,nm,underGroupGUID,is_ledger,is_item_add,PrimaryLavelID,create_user,CreateTime"
            strhGUID = GUIDs.GUID
            ' The new group takes PrimaryLavelID from the chosen parent row.
            Dim PrimaryLavelID As Integer = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM items WHERE itemGUID = " & oLIB.Strings.ToSave(CStr(cboUnderGroup.SelectedValue)))
            ' Values must follow the order of fldList; is_ledger is always "2" and is_item_add is
            ' the Yes/No index, or -1 when nothing is selected.
            Dim valList As String = oLIB.Strings.ToSave(strhGUID) & "," & oLIB.Strings.ToSave(txtNM.Text.Trim) & "," & oLIB.Strings.ToSave(CStr(cboUnderGroup.SelectedValue)) & "," & oLIB.Strings.ToSave("2") & "," & oLIB.Strings.ToSave(CStr(cboYesNo.SelectedIndex)) & "," & PrimaryLavelID.ToString & "," & oLIB.Strings.ToSave(oLIB.update_by) & "," & oLIB.update_time(eDataBaseTyp.SQLServer)

            oSQL.Run.InsertCommand(tblName, fldList, valList)


            ' A new group has is_ledger 2, so reloading lets it appear as a parent choice.
            cboUnderGroup.DataSource = oSQL.openQuery("select nm,itemGUID from items WHERE is_ledger>0 AND is_inactive = '" & False & "' ORDER BY nm")

            RefreshList()
            obs.MoveLast()


            strhGUID = ""
            Me.Refresh()

        Catch ex As Exception
            ' e.Cancel reports the failed insert back to oAEM1.
            e.Cancel = True
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        Try
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            ' The GUID is read before RefreshList replaces the data source, so the same row can be
            ' found again afterwards.
            strhGUID = obs.Current("itemGUID").ToString
            Dim upd As New sUpdateSQL()
            ' PrimaryLavelID is looked up again because the parent may have changed.
            Dim PrimaryLavelID As Integer = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM items WHERE itemGUID = " & oLIB.Strings.ToSave(CStr(cboUnderGroup.SelectedValue)))

            With upd
                .TABLEc = "items"
                .SETc = oLIB.GetExpr("nm", txtNM.Text.ToString.Trim) & "," & oLIB.GetExpr("underGroupGUID", cboUnderGroup.SelectedValue) & "," & oLIB.GetExpr("is_item_add", cboYesNo.SelectedIndex, eDataType.Numeric) & "," & oLIB.GetExpr("PrimaryLavelID", PrimaryLavelID.ToString, eDataType.Numeric) & "," & oLIB.GetExpr("edit_user", oLIB.update_by, eDataType.Numeric) & ",editTime = " & oLIB.update_time(eDataBaseTyp.SQLServer)

                .WHEREc = "itemGUID=" & oLIB.Strings.ToSave(strhGUID)
            End With
            oSQL.Run.UpdateCommand(upd.GetSql())


            RefreshList()
            ' Find returns the index of the row with that GUID in the reloaded data, or -1 if it
            ' is not found.
            obs.Position = obs.Find("itemGUID", strhGUID)
            Me.Refresh()
            strhGUID = ""
        Catch ex As Exception
            e.Cancel = True
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim strMsg As String = ""
            strMsg = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
            ' Font size and fill colour are set on the shared message object before the
            ' confirmation is shown.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(250, Byte), Integer))
            ' The second button is the default, and the name being deleted is appended after two
            ' line breaks.
            Select Case oLIB.Msg.Show("Want to delete this record ?" & strMsg, "items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2)
                Case Is = eYesNoANS.Yes
                    strhGUID = obs.Current("itemGUID").ToString
                    Dim tblName As String = "items"
                    Dim strWhere As String = oLIB.GetExpr("itemGUID", strhGUID)
                    oSQL.Run.DeleteCommand(tblName, strWhere)
                Case Else
                    ' Any answer other than Yes cancels the delete and skips the refresh below.
                    e.Cancel = True
                    Exit Sub
            End Select

            strhGUID = ""
            RefreshList()
            ' After a delete the last row in name order becomes current.
            obs.MoveLast()
            Me.Refresh()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub RefreshList()
        Try
            ' Reassigning both sources after each change keeps the list and the parent choices in
            ' step with the table.
            obs.DataSource = oSQL.openQuery("SELECT * FROM items WHERE is_inactive = '" & False & "' ORDER BY nm")
            ListBox1.DataSource = obs
            cboUnderGroup.DataSource = oSQL.openQuery("select nm,itemGUID from items WHERE is_ledger>0 AND is_inactive = '" & False & "' ORDER BY nm")
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
