' Maintains ListMaster records, which are named values that each belong to a group from ListGroup.
' Load sets up the add/edit/delete controller oAEM1, points RecNavigator1 at the ListMaster table,
' and binds every editor to the shared BindingSource obs. The controller's events then validate,
' insert, update or delete the current row through oSQL. tempID carries the current row key while
' an update or delete runs, and oldUnderGroup carries the previous record's group into a new one.
' Callers set myUnderGroup before Load and needValue before Shown for them to take effect.
Imports HisabSys.oLIB.DataManage
Imports HisabSys.oLIB.Msg
Imports HisabSys.DataMaster
Imports HisabSys.AEM
Imports HisabSys
Imports System.ComponentModel
Imports System.Drawing

Namespace HisabGST
Public Class ListMaster
    ''' <summary>
    ''' Holds the ListMaster rows that RecNavigator1 moves through, and every editor on the form is
    ''' bound to it.
    ''' </summary>
    Private obs As New BindingSource
    Private obs1 As New BindingSource
    ''' <summary>
    ''' Holds the hID of the row being updated or deleted, and is set back to 0 once the command has
    ''' run.
    ''' </summary>
    Private tempID As Integer
    ''' <summary>
    ''' Holds the group of the record that was current when add mode began, so a new record can
    ''' start in the same group.
    ''' </summary>
    Private oldUnderGroup As Integer
    ''' <summary>
    ''' A value of 0 means no restriction. A positive value filters the list to that group and fixes
    ''' the group combo when adding.
    ''' </summary>
    Private _myUnderGroup As Integer = 0
    ''' <summary>
    ''' When this is False, the value label and its box are hidden once the form is shown.
    ''' </summary>
    Private _needValue As Boolean = True

    Public Property myUnderGroup() As Integer
        Get
            Return _myUnderGroup
        End Get
        Set(ByVal value As Integer)
            _myUnderGroup = value
        End Set
    End Property

    Public Property needValue() As Boolean
        Get
            Return _needValue
        End Get
        Set(ByVal value As Boolean)
            _needValue = value
        End Set
    End Property

    Private Sub ListMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Lets Esc close the form through btnExit, in addition to the controller's own
            ' CancelByEsc handling.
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
                ' Only active rows are listed. For example, with myUnderGroup = 5 the filter
                ' becomes "is_inactive = 'False' and underGroupID = 5".
                If _myUnderGroup > 0 Then .TableParent.Filter = "is_inactive = 'False' and underGroupID = " & _myUnderGroup.ToString() Else .TableParent.Filter = "is_inactive = 'False'"
                .SetPARENT(obs, "ListMaster", "hID")
            End With


            With cboUnderGroup
                ' Offers active groups with hID above 1, sorted by name. SelectedIndex -1 leaves
                ' the combo empty until the binding below supplies a value.
                .DataSource = oSQL.openQuery("select nm,hID from ListGroup WHERE hID>1 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            ' The name and value boxes, the combo's SelectedValue and the checkbox are all bound
            ' to columns of obs, so moving the navigator refreshes every editor together.
            txtNM.SetBindTrim(obs, "nm", False)
            txtValue.SetBindTrim(obs, "listValue", False)

            SetBIND(cboUnderGroup, obs, "underGroupID", "SelectedValue", False)
            SetBIND(chkInactive, obs, "is_inactive", "Checked", False)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            If oAEM1.addmode Then
                ' The group is read from the row that is still current as add mode starts. An
                ' empty list gives 0.
                If obs.Count > 0 Then oldUnderGroup = obs.Current("underGroupID") Else oldUnderGroup = 0
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                If obs.Count > 0 Then
                    ' A fixed myUnderGroup overrides the remembered group and disables the combo.
                    ' With no existing rows, the combo is left with no selection.
                    If _myUnderGroup > 0 Then
                        cboUnderGroup.SelectedValue = _myUnderGroup
                        cboUnderGroup.Enabled = False
                    Else
                        cboUnderGroup.SelectedValue = oldUnderGroup
                    End If
                Else
                    cboUnderGroup.SelectedIndex = -1
                End If
                Me.Refresh()
            End If
            txtNM.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim oFLAG As Boolean = False
            ' The checks run in order, name first and then group. Only the first failure is
            ' reported, and focus moves to that field.
            If txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                oFLAG = False
                txtNM.Focus()
            ElseIf cboUnderGroup.SelectedValue < 1 Then
                oLIB.Msg.Show("Under Group Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                oFLAG = False
                cboUnderGroup.Focus()
            Else
                oFLAG = True
            End If
            ' Cancelling stops the controller from going on to OnAddSave or OnEditSave, so nothing
            ' is written unless both checks pass.
            e.Cancel = Not (oFLAG)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim oTABLEs As String = "ListMaster"
            Dim oFIELDs As String = "nm,listValue,underGroupID,is_inactive,create_user"
            ' The values follow the order of oFIELDs. Text values go through ToSave, while the
            ' list value and group id are inserted as plain numbers. A ticked checkbox is saved as
            ' the text "True", which matches the 'False' text used in the Load filter.
            Dim oVALUEs As String = oLIB.Strings.ToSave(txtNM.Text.Trim.ToString) & "," & txtValue.Value.ToString & "," & cboUnderGroup.SelectedValue.ToString & "," & oLIB.Strings.ToSave(CStr(chkInactive.Checked)) & "," & oLIB.Strings.ToSave(update_by)
            oSQL.Run.InsertCommand(oTABLEs, oFIELDs, oVALUEs)
            ' Reloads obs after the insert so the new row and its hID become available to the
            ' navigator.
            RefreshList()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            ' Rows flagged isReadonly are reserved, so editing them is refused.
            If obs.Current("isReadonly") Then
                MessageBox.Show("This is an reserve account edit is not possible")
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            ' The same isReadonly flag also blocks deleting a reserved row.
            If obs.Current("isReadonly") Then
                MessageBox.Show("This is an reserve account DELETE is not possible")
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim strName As String = ""
            ' Adds the record's name on its own line, below the question in the confirmation box.
            strName = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString

            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)

            ' Yes deletes the row by its hID. No cancels the delete in the controller. In both
            ' cases tempID is cleared and the list is reloaded.
            If oLIB.Msg.Show("Want to delete this record ?" & strName, "Member.", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
                tempID = obs.Current("hID")
                oSQL.Run.DeleteCommand("ListMaster", GetExpr("hID", tempID, eDataType.Numeric), eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If

            tempID = 0
            RefreshList()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            tempID = obs.Current("hID")


            ' This local oSQL hides the module-level oSQL, which is why the update call below has
            ' to qualify DataMaster.oSQL.
            Dim oSQL As sUpdateSQL = Nothing
            With oSQL
                .TABLEc = "ListMaster"
                ' Every column is formatted by GetExpr for its data type. editTime comes from
                ' update_time as a SQL date, and the WHERE clause limits the update to the current
                ' hID.
                .SETc = (GetExpr("nm", txtNM.Text.ToString.Trim(), eDataType.Strings) & "," & GetExpr("listValue", txtValue.Value, eDataType.Numeric) & "," & GetExpr("underGroupID", cboUnderGroup.SelectedValue, eDataType.Numeric) & "," & GetExpr("is_inactive", chkInactive.Checked.ToString, eDataType.Strings) & "," & GetExpr("edit_user", update_by, eDataType.Strings) & "," & GetExpr("editTime", update_time, eDataType.DateSQL))
                .WHEREc = "hID=" & tempID.ToString
            End With
            DataMaster.oSQL.Run.UpdateCommand(oSQL.GetSql)

            tempID = 0
            ' Unlike add and delete, this path does not call RefreshList. It only repaints the
            ' form.
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim oID As Long = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "List"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "List Name,Group Name,ID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "250,200,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(450, 500)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Drawing.Color.Plum
            ' The ID column has width 0, so it is hidden. The result is treated as an hID, and
            ' only a positive result moves the navigator.
            oID = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT nm,groupname,hID FROM ListMasterGroup ORDER BY groupname,nm", 2, "LIST MASTER", Nothing, 3)

            If oID > 0 Then
                With RecNavigator1
                    .GotoID(oID)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            HisabSAP.Reports.Preview("ListGroupReport.rpt", "", Nothing)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub RefreshList()
        Try
            ' Loads every ListMaster row into obs, with no group or inactive condition in the
            ' query.
            obs.DataSource = oSQL.openQuery("SELECT * FROM ListMaster", eConnString.BussinessOrData, -100)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub Label2_DoubleClick(sender As Object, e As EventArgs) Handles Label2.DoubleClick
        Try
            ' Opens group maintenance as a modal dialog and disposes of it when it closes.
            Dim oFrm As New ListGroup
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ListMaster_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Runs at Shown rather than Load, so a needValue set after the form is created but before
        ' it is displayed still applies.
        If _needValue = False Then
            lblValue.Visible = False
            txtValue.Visible = False
        Else
            lblValue.Visible = True
            txtValue.Visible = True
        End If
    End Sub
End Class
End Namespace
