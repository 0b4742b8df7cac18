' Maintains account heads in the acclist table. Controls bound to obs show the current row, and
' handlers on oAEM1's events validate, insert, update or delete that row and print a list of
' active heads. The DE handler fills the two combo boxes and binds the controls to obs, which the
' Load handler ties to acclist through RecNavigator1, so the fields follow whatever row the
' navigator makes current. Adding goes through the usp_InsertAcclist stored procedure, editing
' builds an UPDATE text from the controls, and deleting removes the row by hID. After an edit or
' delete the under-group list is queried again so it shows the changed rows.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Public Class frmHeadList
    ''' <summary>
    ''' Binding source shared by every bound control, the navigator and the edit and delete
    ''' handlers, which read the current row's hID from it.
    ''' </summary>
    Dim obs As New BindingSource

    ''' <summary>
    ''' Each combo gets its items before it is bound, so the bound underGroupID can resolve to a
    ''' listed hID and is_ledger to an item position.
    ''' </summary>
    Private Sub frmHeadList_DE() Handles MyBase.DE
        Try
            With cboUnderGroup
                ' Only rows with is_ledger above 0 can be parents; the print mapping reads 0 as
                ' "Ledger Only", so pure ledgers never show up as an under group.
                .DataSource = oSQL.openQuery("SELECT nm,hID FROM acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            With cboIs_ledger
                ' The position of each item in aAcUnderGroup is the number stored in is_ledger,
                ' because the combo is bound by SelectedIndex; reordering these items changes what
                ' gets saved.
                .Items.AddRange(oACC1.aAcUnderGroup)
                .SelectedIndex = -1
            End With
            Me.txtNM.SetBindTrim(obs, "nm", False)
            Me.txtAlias.SetBindTrim(obs, "accAlias", False)
            Me.TxtIdentifier.SetBindTrim(obs, "identifier", False)
            Me.txtGSTN.SetBindTrim(obs, "GSTN", False)
            Me.dtJournalDt.SetBind(obs, "GSTNDT", False)
            ' underGroupID follows the selected hID rather than the displayed name.
            cboUnderGroup.SetBind(obs, "underGroupID", "SelectedValue", False)
            cboIs_ledger.SetBind(obs, "is_ledger", "SelectedIndex", False)
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Dim oACC1 As New oAccounts
    ''' <summary>
    ''' Holds the hID of the row being deleted or edit-saved and is set back to 0 after each of
    ''' those handlers.
    ''' </summary>
    Dim tmpID As Integer = 0

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' In add mode both combos are cleared and the date emptied, so nothing from the previously
    ''' shown row carries into a new record.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                cboUnderGroup.SelectedIndex = -1
                cboIs_ledger.SelectedIndex = -1
                dtJournalDt.Value = Nothing
                Me.Refresh()
            End If
            txtNM.Focus()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every check that fails sets ok to False, and only the final e.Cancel assignment acts on it,
    ''' so the checks add up: a blank name with a duplicate alias still cancels once.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim ok As Boolean = False
            If Me.txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                ok = False
                txtNM.Focus()
            ElseIf Me.cboUnderGroup.SelectedValue < 1 Then
                oLIB.Msg.Show("Under Group Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                ok = False
                cboUnderGroup.Focus()
            ElseIf Me.cboIs_ledger.SelectedIndex = -1 Then
                oLIB.Msg.Show("Group or Ledger Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                ok = False
                cboIs_ledger.Focus()
            Else
                ok = True
            End If

            ' Only in add mode is the typed name matched against both existing names and existing
            ' aliases; name clashes in edit mode are checked inside OnEditSave.
            If oAEM1.addmode Then
                If oSQL.Run.IsValuePresent("acclist", "nm", Me.txtNM.Text.ToString) Or oSQL.Run.IsValuePresent("acclist", "accAlias", Me.txtNM.Text.ToString) Then
                    MessageBox.Show("Name already exist")
                    ok = False
                End If
            End If

            ' Under-group hIDs 1 to 6 are refused as parents, whatever the is_ledger choice.
            If Me.cboUnderGroup.SelectedValue = 1 Or Me.cboUnderGroup.SelectedValue = 2 Or Me.cboUnderGroup.SelectedValue = 3 Or Me.cboUnderGroup.SelectedValue = 4 Or Me.cboUnderGroup.SelectedValue = 5 Or Me.cboUnderGroup.SelectedValue = 6 Then
                MessageBox.Show("Can not create ledger under primary group")
                ok = False
            End If

            e.Cancel = Not ok

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The new head copies its parent's PrimaryLavelID; choosing a parent whose
            ' PrimaryLavelID is 3 saves 3 into the new row.
            Dim LavelID As Integer = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & Me.cboUnderGroup.SelectedValue.ToString)
            Dim Prams As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim p1, p2, p3, p4, p5, p6, p7, p8, p9 As SqlClient.SqlParameter
            p1 = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, Me.txtNM.Text.Trim.ToString, ParameterDirection.Input)
            p2 = oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, Me.txtAlias.Text.Trim.ToString, ParameterDirection.Input)
            p3 = oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, Me.TxtIdentifier.Text.Trim.ToString, ParameterDirection.Input)
            p4 = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, Me.cboUnderGroup.SelectedValue.ToString, ParameterDirection.Input)
            ' The selected index is sent as is_ledger, matching how the edit path and the binding
            ' store it.
            p5 = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, Me.cboIs_ledger.SelectedIndex.ToString, ParameterDirection.Input)
            p6 = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, LavelID.ToString, ParameterDirection.Input)
            p7 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            p8 = oSQL.Paramertic.MkParam("@GSTN", SqlDbType.NVarChar, Me.txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            ' An empty date picker sends SQL NULL, otherwise the date as a long date string for
            ' the server to convert.
            If dtJournalDt.IsEmpty Then
                p9 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                p9 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Prams.Add(p1)
            Prams.Add(p2)
            Prams.Add(p3)
            Prams.Add(p4)
            Prams.Add(p5)
            Prams.Add(p6)
            Prams.Add(p7)
            Prams.Add(p8)
            Prams.Add(p9)

            ' After the procedure runs, the first entry of the parameter list is read as a
            ' SqlBoolean; when it is False the value of the third entry is shown as a message.
            oSQL.Paramertic.RunStored("usp_InsertAcclist", eConnString.BussinessOrData, Prams, -100)
            If CType(Prams(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(Prams(2).Value.ToString)
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The navigator filter hides inactive rows, the same filter btnFind passes to the search
    ''' dialog.
    ''' </summary>
    Private Sub frmHeadList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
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
                .TableParent.Filter = "is_inactive = 'False'"
                .SetPARENT(obs, "acclist", "hID")
            End With

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The AddLedger role flag gates adding, editing and deleting alike.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddLedger = False Then
            MessageBox.Show("You are not authorised to add ledger")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.AddLedger = False Then
            MessageBox.Show("You are not authorised to edit ledger")
            e.Cancel = True
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then
                ' Rows with hID up to 100 are treated as reserved; for hID 100 editing is refused,
                ' for hID 101 it is allowed.
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account edit is not possible")
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both checks run before cancelling, so a reserved row that also has journal entries shows two
    ''' messages.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.AddLedger = False Then
            MessageBox.Show("You are not authorised to delete ledger")
            e.Cancel = True
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account delete not possible")
                    e.Cancel = True
                End If
                Dim trfr As Integer = 0
                ' Counts journal rows whose DrAccID is the current hID; any count above 0 blocks
                ' the delete.
                trfr = oSQL.Run.GetCount("journal", "DrAccID", eConnString.BussinessOrData, "DrAccID =" & obs.Current("hID").ToString)
                If trfr > 0 Then
                    oLIB.Msg.Show("Transaction present account delete not possible", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                    e.Cancel = True
                End If

            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation shows the name from txtNM; answering No cancels the event, answering Yes
    ''' deletes the acclist row with the current hID.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            If obs.Count > 0 Then
                Dim n_n_n As String = ""
                n_n_n = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
                oLIB.Msg.FontSize = 12.0!
                oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)

                If oLIB.Msg.Show("Want to delete this record ?" & n_n_n, "Member.", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
                    tmpID = obs.Current("hID")
                    oSQL.Run.DeleteCommand("acclist", oLIB.GetExpr("hID", tmpID, eDataType.Numeric), eConnString.BussinessOrData)
                Else
                    e.Cancel = True
                End If
                tmpID = 0
                ' The under-group list is reloaded so a deleted parent can no longer be picked.
                cboUnderGroup.DataSource = oSQL.openQuery("select nm,hID from acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
            End If
            Me.Refresh()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The SET clause is built from the controls, then a case-insensitive, trimmed name match
    ''' against every other hID decides whether the update runs.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            If obs.Count > 0 Then
                tmpID = obs.Current("hID")
                Dim up As New sUpdateSQL
                ' PrimaryLavelID is taken again from the chosen parent, so moving a head to
                ' another parent also moves its level.
                Dim LavelID As Integer = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & Me.cboUnderGroup.SelectedValue.ToString)
                With up
                    .TABLEc = "acclist"
                    .SETc = oLIB.GetExpr("nm", Me.txtNM.Text.ToString.Trim, eDataType.Strings) & ","
                    .SETc = .SETc & oLIB.GetExpr("accAlias", Me.txtAlias.Text.ToString.Trim, eDataType.Strings) & ","
                    .SETc = .SETc & oLIB.GetExpr("identifier", Me.TxtIdentifier.Text.ToString.Trim, eDataType.Strings) & ","
                    .SETc = .SETc & oLIB.GetExpr("GSTN", Me.txtGSTN.Text.ToString.Trim, eDataType.Strings) & ","
                    ' An empty date picker writes GSTNDT = NULL instead of passing a date through
                    ' GetExpr.
                    .SETc = .SETc & If(dtJournalDt.IsEmpty, "GSTNDT = NULL", oLIB.GetExpr("GSTNDT", dtJournalDt.Value.ToLongDateString, eDataType.DateSQL)) & ","
                    .SETc = .SETc & oLIB.GetExpr("underGroupID", Me.cboUnderGroup.SelectedValue, eDataType.Numeric) & ","
                    .SETc = .SETc & oLIB.GetExpr("is_ledger", Me.cboIs_ledger.SelectedIndex, eDataType.Numeric) & ","
                    .SETc = .SETc & oLIB.GetExpr("PrimaryLavelID", LavelID.ToString, eDataType.Numeric) & ","
                    ' edit_user and editTime are appended without a trailing comma because they
                    ' close the SET list.
                    .SETc = .SETc & oLIB.GetExpr("edit_user", oLIB.update_by, eDataType.Strings) & ",editTime = " & oLIB.update_time(eDataBaseTyp.SQLServer)

                    .WHEREc = "hID=" & tmpID.ToString

                    ' Excluding the row's own hID lets a record be saved with its unchanged name;
                    ' "  cash " matches an existing "CASH" elsewhere once trimmed and upper-cased.
                    Dim CNT1 As Integer = oSQL.Run.GetCount("acclist", "hID", eConnString.BussinessOrData, "UPPER(RTRIM(LTRIM(nm))) =" & oLIB.Strings.ToSave(Me.txtNM.Text.Trim.ToUpper.ToString) & " AND hID != " & tmpID.ToString)
                    If CNT1 > 0 Then
                        oLIB.Msg.Show("Name already exist edit cancelled", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                        Me.txtNM.Focus()
                        ' Jumping to arc skips only UpdateCommand; tmpID is still reset, the list
                        ' reloaded and the navigator repositioned.
                        GoTo arc

                    End If

                    oSQL.Run.UpdateCommand(.GetSql, eConnString.BussinessOrData)
arc:
                End With
                tmpID = 0
                cboUnderGroup.DataSource = oSQL.openQuery("select nm,hID from acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)

                With RecNavigator1
                    ' Moving the navigator to the current hID after the reload brings the bound
                    ' controls back onto the saved row.
                    .GotoID(obs.Current("hID"))
                End With
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The search dialog uses the navigator's table, id field and filter, so it offers only the
    ''' rows the form can show; a dialog that returns Nothing leaves the position unchanged.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim h_ID As Object = ZENVAREX.Dialogs.Search.ShowListed(RecNavigator1.TableName, RecNavigator1.IdField, "nm", Me.Text, RecNavigator1.TableParent.Filter)

            If Not h_ID Is Nothing Then
                With RecNavigator1
                    .GotoID(h_ID)
                End With
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try

            Dim SqlStr As String = ""
            ' The self-join swaps underGroupID for the parent's name; the LEFT JOIN keeps heads
            ' whose parent has no matching row, printing an empty under-group column.
            SqlStr = "SELECT A.*,B.nm AS under_nm FROM acclist A LEFT JOIN acclist B ON A.underGroupID = B.hID WHERE A.is_inactive = 'False' ORDER BY A.hID "

            Dim oTxt1 As New Reports.tLINES("frmHeadList", Reports.eLinesTyp.Table, Nothing, 0, 0)
            Dim objTxt As Reports.tLINES = oTxt1
            Dim Centr, Lefto, Linetext, LinetextB, nm, Identifier, UnderGroup, is_ledger As String
            Centr = objTxt.Line("Account Ledger List", eHoriAlign.Center, eEscPrint.Bold, eStrngCase.Normal, 0)
            objTxt.ToFile(objTxt.Line(BusinessData.Options.Company.Name, eHoriAlign.Center, eEscPrint.Normal, eStrngCase.Normal, 0), False)
            objTxt.ToFile(Centr, False)
            objTxt.ToFile(objTxt.Line("Created On: " & objTxt.DateCur, eHoriAlign.Center, eEscPrint.Normal, eStrngCase.Normal, 0), False)
            objTxt.ToFile("", False)

            nm = "Name" : Identifier = "Identifier" : UnderGroup = "Under group" : is_ledger = "Group/Ledger"
            Lefto = objTxt.Replicate("-")
            ' Four columns, each 20 characters wide, make up the header line that is repeated at
            ' the top of every new page.
            LinetextB = objTxt.Col(nm, 20, False, eEscPrint.Normal, eStrngCase.Normal) & objTxt.Col(Identifier, 20, False, eEscPrint.Normal, eStrngCase.Normal) & objTxt.Col(UnderGroup, 20, False, eEscPrint.Normal, eStrngCase.Normal) & objTxt.Col(is_ledger, 20, False, eEscPrint.Normal, eStrngCase.Normal)
            objTxt.ToFile(Lefto, False)
            objTxt.ToFile(LinetextB, False)
            objTxt.ToFile(Lefto, False)

            Dim obsDue As New BindingSource
            obsDue.DataSource = oSQL.openQuery(SqlStr, -100)

            For Each r As DataRow In obsDue.DataSource.Rows
                ' When the current page is full, the title and column header are written again
                ' before the next row.
                If objTxt.IsCurPageCompleted Then
                    objTxt.ToFile(Centr, False)
                    objTxt.ToFile(Lefto, False)
                    objTxt.ToFile(LinetextB, False)
                    objTxt.ToFile(Lefto, False)
                End If

                nm = r("nm").ToString
                Identifier = r("identifier").ToString
                UnderGroup = r("under_nm").ToString
                ' is_ledger 0 prints "Ledger Only", 1 "Group and Ledger" and any other value
                ' "Group Only".
                is_ledger = IIf(r("is_ledger") = 0, "Ledger Only", IIf(r("is_ledger") = 1, "Group and Ledger", "Group Only"))
                objTxt.ToFile(objTxt.Col(nm, 20, False, eEscPrint.Normal, eStrngCase.Normal) & objTxt.Col(Identifier, 20, False, eEscPrint.Normal, eStrngCase.Normal) & objTxt.Col(UnderGroup, 20, False, eEscPrint.Normal, eStrngCase.Normal) & objTxt.Col(is_ledger, 20, False, eEscPrint.Normal, eStrngCase.Normal), False)
            Next

            objTxt.ToFile("", False)
            objTxt.ToFile(objTxt.LinePad(" End of report ", eHoriAlign.Center, "-", eStrngCase.Normal, 0), False)
            ' The report file is closed before the preview reads it through FileNameLast.
            objTxt.FileStop(False)
            Dim pgset As New Reports.tPgSettings

            With pgset
                .SetPaper(.Papers.HisabBill)
                .SetMargins(50, 100, 10, 20)
                With .AutoPgNo
                End With
            End With

            Reports.TextFile.PreviewCustom(objTxt.FileNameLast, pgset)
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class

End Namespace
