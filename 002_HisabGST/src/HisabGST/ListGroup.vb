' A Windows form for keeping group records in the ListGroup table, where each group has a name and
' a parent ("under") group, and every saved row also copies its parent's PrimaryLavelID. The oAEM1
' component switches the form between modes and raises events in turn: BeforeEdit and BeforeDel
' refuse reserved rows, BeforeSave checks the input, and OnAddSave, OnEditSave and OnDel write
' through oSQL.Run. RecNavigator1 loads the active rows into obs, and the name textbox and parent
' combo are bound to obs. After each write, RefreshList reloads the parent combo so that added,
' renamed or deleted groups show up correctly as choices.
Imports HisabSys.AEM
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings
Imports HisabSys.DataMaster
Imports HisabSAP
Imports HisabGST.HisabError

Namespace HisabGST
Public Class ListGroup
    ''' <summary>
    ''' Holds the ListGroup rows that RecNavigator1 moves through; txtNM and cboUnderGroup are bound
    ''' to its current row.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    ''' <summary>
    ''' Set to the hID of the row being updated or deleted, and reset to 0 once that write has
    ''' finished.
    ''' </summary>
    Dim tmpID As Integer
    ''' <summary>
    ''' Parent hID of the record that was current when add mode began, so that a new record can
    ''' default to the same parent.
    ''' </summary>
    Dim oldUnderGroup As String

    Private Sub ListGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            MyBase.CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)

                .SaveButtonCaption = "&Save"

                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With RecNavigator1
                .SetConnString()
                ' Navigation shows only active rows, and btnFind passes this same filter to its
                ' search dialog, so search and navigation list the same records.
                .TableParent.Filter = "is_inactive = 'False'"
                .SetPARENT(obs, "ListGroup", "hID")
            End With

            With cboUnderGroup
                ' The combo list comes from its own query rather than from obs, so RefreshList has
                ' to reload it after every insert, update or delete.
                .DataSource = oSQL.openQuery("select nm,hID from ListGroup WHERE is_inactive = 'False' ORDER BY nm", -100)

                .DisplayMember = "nm"
                .ValueMember = "hID"
            End With

            txtNM.SetBindTrim(obs, "nm", False)
            ' Binding SelectedValue to underGroupID means that picking a parent writes that
            ' parent's hID into the current row.
            HisabSys.oLIB.DataManage.SetBIND(cboUnderGroup, obs, "underGroupID", "SelectedValue", False)


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            ' Captures the current record's parent in add mode so that OnAddEdit can preselect it;
            ' with no records nothing is captured.
            If oAEM1.addmode Then
                If obs.Count > 0 Then
                    oldUnderGroup = obs.Current("underGroupID").ToString
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then

                If obs.Count > 0 Then
                    ' Example: adding while viewing a group whose parent is hID 5 preselects 5 for
                    ' the new group. With an empty list, index -1 clears the combo, and BeforeSave
                    ' will then reject the save.
                    cboUnderGroup.SelectedValue = oldUnderGroup
                Else
                    cboUnderGroup.SelectedIndex = -1
                End If
                Me.Refresh()
            End If
            txtNM.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Dim tmpValid As Boolean = False

        Try
            ' Each failed check shows a message, focuses the control at fault and jumps to ext1
            ' with tmpValid still False, so e.Cancel turns True and the save stops; only reaching
            ' tmpValid = True lets it go on.
            If txtNM.Text.Trim = "" Then
                Msg.Show("Name Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                tmpValid = False
                txtNM.Focus()
                GoTo ext1
            ElseIf cboUnderGroup.SelectedValue < 1 Then
                Msg.Show("Under Group Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                tmpValid = False
                cboUnderGroup.Focus()
                GoTo ext1
            End If

            tmpValid = True
ext1:
            e.Cancel = Not tmpValid
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            Dim tmptable As String = "ListGroup"
            Dim fields As String = "nm,underGroupID,PrimaryLavelID,create_user"
            Dim strval As String
            Dim tmpPrIMARYID As Integer

            ' The new group takes over its parent's PrimaryLavelID; for example, a parent with hID
            ' 5 and PrimaryLavelID 2 gives the new row PrimaryLavelID 2.
            tmpPrIMARYID = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM ListGroup WHERE hID = " + CInt(cboUnderGroup.SelectedValue).ToString)

            ' The values must stay in the same order as the column names in fields.
            strval = ToSave(txtNM.Text.Trim.ToString) & "," & _
                    ToSave(cboUnderGroup.SelectedValue) & "," & _
                    tmpPrIMARYID.ToString & "," & _
                    ToSave(update_by)
            Try
                ' Insert errors are shown rather than rethrown, so the Finally block still reloads
                ' the combo and moves to the last record.
                oSQL.Run.InsertCommand(tmptable, fields, strval, HisabSys.eConnString.BussinessOrData)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
            Finally
                RefreshList()
                obs.MoveLast()
            End Try
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            ' Editing is refused when there is no current row or when isReadonly is 1, which marks
            ' a reserved group.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                If obs.Current("isReadonly") = 1 Then
                    MessageBox.Show("This is an reserve account edit is not possible")
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count > 0 Then
                ' Delete follows the same rule as BeforeEdit: no current row, or a row with
                ' isReadonly = 1, cancels the delete.
                If obs.Current("isReadonly") = 1 Then
                    MessageBox.Show("This is an reserve account delete is not possible")
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim tmpField As String = ""

            tmpField = vbNewLine + vbNewLine + "Name: " + txtNM.Text.ToString

            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)

            ' Button2 makes No the default answer; No cancels the event, and in both cases the
            ' combo is reloaded and the last record selected.
            If Msg.Show("Want to delete this record ?" + tmpField, "Member.", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2) = HisabSys.eYesNoANS.Yes Then


                tmpID = obs.Current("hID").ToString
                Dim tmpTable As String = "ListGroup"
                ' The WHERE clause matches the row's hID, built as a string-typed expression by
                ' oLIB.GetExpr.
                Dim TmpWhere As String = oLIB.GetExpr("hID", tmpID, HisabSys.eDataType.Strings)
                Try
                    oSQL.Run.DeleteCommand(tmpTable, TmpWhere, HisabSys.eConnString.BussinessOrData)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                End Try
            Else
                e.Cancel = True
            End If

            tmpID = 0

            RefreshList()
            obs.MoveLast()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            tmpID = obs.Current("hID")

            Dim KeepVar As Integer
            ' Keeps the hID apart from tmpID, which the Finally block resets, so that the
            ' navigator can return to the edited record afterwards.
            KeepVar = obs.Current("hID").ToString

            Dim SQLc As HisabSys.sUpdateSQL
            Dim strWhere As String
            Dim tmpPrIMARYID As Integer

            ' The parent's PrimaryLavelID is read again, so moving a group under a different
            ' parent also updates its level value.
            tmpPrIMARYID = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM ListGroup WHERE hID = " + CInt(cboUnderGroup.SelectedValue).ToString)

            SQLc.TABLEc = "ListGroup"
            ' Besides the name and parent, the update stamps edit_user and editTime from update_by
            ' and update_time.
            SQLc.SETc = oLIB.GetExpr("nm", txtNM.Text.ToString.Trim, HisabSys.eDataType.Strings) & "," & _
                        oLIB.GetExpr("underGroupID", cboUnderGroup.SelectedValue, HisabSys.eDataType.Numeric) & "," & _
                        oLIB.GetExpr("PrimaryLavelID", tmpPrIMARYID.ToString, HisabSys.eDataType.Numeric) & "," & _
                        oLIB.GetExpr("edit_user", update_by, HisabSys.eDataType.Strings) & "," & _
                        oLIB.GetExpr("editTime", update_time, HisabSys.eDataType.DateSQL)

            strWhere = "hID=" + tmpID.ToString

            SQLc.WHEREc = strWhere

            Try
                oSQL.Run.UpdateCommand(SQLc.GetSql)
            Catch ex As Exception


                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
            Finally
                tmpID = 0
                RefreshList()
                ' After the refresh, the navigator moves back to the record that was just edited.
                RecNavigator1.GotoID(KeepVar)
                Me.Refresh()
            End Try
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try

            Dim mID As Object
            ' Searches the navigator's table by nm under the active-only filter; when it returns
            ' Nothing, the current position stays unchanged.
            mID = HisabSys.ZENVAREX.Dialogs.Search.ShowListed(RecNavigator1.TableName, RecNavigator1.IdField, "nm", Me.Text, RecNavigator1.TableParent.Filter)
            If mID IsNot Nothing Then


                With RecNavigator1
                    .GotoID(CInt(mID))
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Reports.Preview("ListGroupReport.rpt", "", Nothing)
    End Sub

    Private Sub RefreshList()
        Try
            ' Same query as in Load, so the parent choices stay limited to active groups sorted by
            ' name after each write.
            cboUnderGroup.DataSource = oSQL.openQuery("select nm,hID from ListGroup WHERE is_inactive = 'False' ORDER BY nm", -100)
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
