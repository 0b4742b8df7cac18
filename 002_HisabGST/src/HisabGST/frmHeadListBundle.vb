Imports HisabGST.HisabError

Namespace HisabGST
''' <summary>
''' Lists bundle account heads from acclist and, for the current head, its component accounts and
''' amounts from CompositeAccHead.
''' </summary>
Public Class frmHeadListBundle
    Inherits HisabSys.oFormBase

    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsAccAliasList As New BindingSource
    Private oACC1 As New oAccounts
    ''' <summary>
    ''' tmpID holds the hID being edited or deleted and is reset to 0 once that operation finishes.
    ''' </summary>
    Private tmpID As Integer = 0, nID As Integer = -1
    Private Sub frmHeadList_DE() Handles MyBase.DE
        Try
            ' DataSource and ValueMember must be set before the SelectedValue binding below, or
            ' the bound underGroupID cannot be matched to a list item.
            With cboUnderGroup
                ' Only heads with is_ledger above 0 are offered as parents, so ledger-only
                ' accounts never appear in this list.
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT nm,hID FROM acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            With cboIs_ledger
                .Items.AddRange(oACC1.aAcUnderGroup)
                .SelectedIndex = -1
            End With
            txtNM.SetBindTrim(obs, "nm")
            cboUnderGroup.SetBind(obs, "underGroupID", "SelectedValue")
            ' is_ledger is stored as the combo's SelectedIndex, so the order of aAcUnderGroup
            ' items is the stored value; the print mapping expects 0, 1 and 2.
            cboIs_ledger.SetBind(obs, "is_ledger", "SelectedIndex")
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmHeadList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnDetails)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)

                .CancelByEsc = True
            End With

            With RecNavigator1
                .SetConnString()
                ' Restricts navigation to rows flagged as bundles; a head is only shown here after
                ' isBundle is set to 1.
                .TableParent.Filter = "isBundle is not null and isBundle = 'True'"
                .SetPARENT(obs, "acclist", "hID")
            End With

            With DataGridView1
                .ScrollBars = Windows.Forms.ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 60
            End With
            With DataGridView1.ColDisplay
                ' The three captions map in order to the nm, amount and hID columns of the
                ' component query; width 0 hides the hID.
                .CaptionList = "Head, Amount, hid"
                .WidthList = "175,90,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The same AddLedger permission governs add, edit and delete.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddLedger = False Then
            MessageBox.Show("You are not authorised to add ledger")
            e.Cancel = True
            Return
        End If
    End Sub
    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try

            If oAEM1.addmode Then
                ' Clears the combos so values bound from the previously shown record do not carry
                ' into the new one.
                cboUnderGroup.SelectedIndex = -1
                cboIs_ledger.SelectedIndex = -1
                Me.Refresh()
            End If
            txtNM.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try

            ' Cancel here means "may save" and is inverted when assigned to e.Cancel at the end.
            Dim Cancel As Boolean = False
            If txtNM.Text.Trim = "" Then
                HisabSys.oLIB.Msg.Show("Name Blank", Me.Text)
                Cancel = False
                txtNM.Focus()
            ElseIf cboUnderGroup.SelectedValue < 1 Then
                HisabSys.oLIB.Msg.Show("Under Group Blank", Me.Text)
                Cancel = False
                cboUnderGroup.Focus()
            ElseIf cboIs_ledger.SelectedIndex = -1 Then
                HisabSys.oLIB.Msg.Show("Group or Ledger Blank", Me.Text)
                Cancel = False
                cboIs_ledger.Focus()
            Else
                Cancel = True
            End If

            ' Every later check only sets the flag to False, so any one failing check blocks the
            ' save.
            If oAEM1.addmode Then

                ' The insert writes the name into both nm and accAlias, so a new name must be
                ' absent from both columns.
                If HisabSys.DataMaster.oSQL.Run.IsValuePresent("acclist", "nm", txtNM.Text.ToString) Or HisabSys.DataMaster.oSQL.Run.IsValuePresent("acclist", "accAlias", txtNM.Text.ToString) Then
                    MessageBox.Show("Name already exist")
                    Cancel = False
                End If
            End If

            ' Parent IDs 1 to 6 are rejected as primary groups.
            If (cboUnderGroup.SelectedValue = 1 Or cboUnderGroup.SelectedValue = 2 Or cboUnderGroup.SelectedValue = 3 Or cboUnderGroup.SelectedValue = 4 Or cboUnderGroup.SelectedValue = 5 Or cboUnderGroup.SelectedValue = 6) Then
                MessageBox.Show("Can not create ledger under primary group")
                Cancel = False
            End If

            e.Cancel = Not (Cancel)

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim PrimaryLavelID As Integer = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString)
            Dim pms As List(Of SqlClient.SqlParameter)
            ' The first three parameters come from MkParam3Collection; after the call the first is
            ' read as a success flag and the third as the failure message.
            pms = HisabSys.DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            With New HisabSys.DataMaster.oSQL.Paramertic
                pms.Add(.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString))
                pms.Add(.MkParam("@accAlias", SqlDbType.NVarChar, txtNM.Text.Trim.ToString))
                pms.Add(.MkParam("@identifier", SqlDbType.NVarChar, ""))
                pms.Add(.MkParam("@underGroupID", SqlDbType.Int, cboUnderGroup.SelectedValue.ToString))
                pms.Add(.MkParam("@is_ledger", SqlDbType.Int, cboIs_ledger.SelectedIndex.ToString))
                ' Add and edit both write this same fixed value, so a change must be made in both
                ' places.
                pms.Add(.MkParam("@PrimaryLavelID", SqlDbType.Int, "68"))
                pms.Add(.MkParam("@create_user", SqlDbType.Int, HisabSys.oLIB.update_by.ToString))
                pms.Add(.MkParam("@GSTN", SqlDbType.NVarChar, ""))
                ' GSTNDT is sent as SQL null.
                pms.Add(.MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null))

                .RunStored("usp_InsertAcclist", pms)

                If CType(pms.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(pms.Item(2).Value.ToString)
                Else
                    ' The insert procedure takes no isBundle value, so the flag is set afterwards
                    ' by name; without it the new head would not pass the navigator filter. The
                    ' match by nm relies on the uniqueness check in BeforeSave.
                    HisabSys.DataMaster.oSQL.Run.NonQuery("Update acclist set isBundle = 1 where nm = " & HisabSys.oLIB.Strings.ToSave(txtNM.Text.Trim.ToString))
                End If
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.AddLedger = False Then
            MessageBox.Show("You are not authorised to edit ledger")
            e.Cancel = True
            Return
        End If
        Try
            If obs.Count > 0 Then
                ' hID values up to 100 are treated as reserved; the delete check uses the same
                ' limit and both must change together.
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account edit is not possible")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.AddLedger = False Then
            MessageBox.Show("You are not authorised to delete ledger")
            e.Cancel = True
            Return
        End If
        Try
            If obs.Count > 0 Then
                ' This check does not exit, so the journal check below still runs and both
                ' messages can appear; either one leaves the delete cancelled.
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account delete not possible")
                    e.Cancel = True
                End If

                ' Any journal row that uses this head as DrAccID blocks the delete.
                Dim c As Integer = HisabSys.DataMaster.oSQL.Run.GetCount("journal", "DrAccID", "DrAccID =" & obs.Current("hID").ToString)
                If c > 0 Then
                    HisabSys.oLIB.Msg.Show("Transaction present account delete not possible", Me.Text)
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel

        Try

            If obs.Count > 0 Then
                Dim AccDtls As String = ""
                AccDtls = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
                HisabSys.oLIB.Msg.FontSize = 12
                HisabSys.oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
                If HisabSys.oLIB.Msg.Show("Want to delete this record ?" & AccDtls, "Member.", HisabSys.oLIB.Msg.eMsgBtns.YesNo, HisabSys.oLIB.Msg.eMsgIcon.Question, HisabSys.oLIB.Msg.eMsgBtnDefault.Button2) = HisabSys.eYesNoANS.YES Then
                    ' hID is captured before the delete because the current row changes once the
                    ' record is removed.
                    tmpID = obs.Current("hID")

                    HisabSys.DataMaster.oSQL.Run.DeleteCommand("acclist", HisabSys.oLIB.GetExpr("hID", tmpID, HisabSys.eDataType.Numeric))
                Else
                    e.Cancel = True
                End If
                tmpID = 0
                ' Reloads the parent list so a deleted head is no longer offered as a group.
                cboUnderGroup.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", -100)
            End If
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

        Try
            If obs.Count > 0 Then
                tmpID = obs.Current("hID")
                Dim us As New HisabSys.sUpdateSQL
                Dim PrimaryLavelID As Integer = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString)

                With us
                    .TABLEc = "acclist"
                    ' accAlias is kept equal to nm, and identifier is blanked on every save.
                    .SETc = HisabSys.oLIB.GetExpr("nm", txtNM.Text.ToString.Trim, HisabSys.eDataType.Strings) & "," &
                            HisabSys.oLIB.GetExpr("accAlias", txtNM.Text.ToString.Trim, HisabSys.eDataType.Strings) & "," &
                            HisabSys.oLIB.GetExpr("identifier", "", HisabSys.eDataType.Strings) & "," &
                            HisabSys.oLIB.GetExpr("underGroupID", cboUnderGroup.SelectedValue, HisabSys.eDataType.Numeric) & "," &
                            HisabSys.oLIB.GetExpr("is_ledger", cboIs_ledger.SelectedIndex, HisabSys.eDataType.Numeric) & "," &
                            HisabSys.oLIB.GetExpr("PrimaryLavelID", "68", HisabSys.eDataType.Numeric) & "," &
                            HisabSys.oLIB.GetExpr("edit_user", HisabSys.oLIB.update_by, HisabSys.eDataType.Strings) & ",editTime = " & HisabSys.oLIB.update_time()
                    .WHEREc = "hID=" & tmpID.ToString

                    ' Compares the trimmed upper-case name and leaves out the record itself, so
                    ' saving an unchanged name passes. For example, editing hID 150 named "Rent"
                    ' counts only other rows named "RENT".
                    Dim c As Integer = HisabSys.DataMaster.oSQL.Run.GetCount("acclist", "hID", "UPPER(RTRIM(LTRIM(nm))) =" & HisabSys.oLIB.Strings.ToSave(txtNM.Text.Trim.ToUpper.ToString) & " AND hID != " & tmpID.ToString)
                    If c > 0 Then
                        HisabSys.oLIB.Msg.Show("Name already exist edit cancelled", Me.Text)
                        txtNM.Focus()
                    Else
                        HisabSys.DataMaster.oSQL.Run.UpdateCommand(.GetSql)
                    End If

                End With


                tmpID = 0
                ' Reloads the parent list so a renamed head shows its new name.
                cboUnderGroup.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", -100)
                ' Navigating to the record again raises AfterNavigation, which reloads the
                ' component grid.
                RecNavigator1.GotoID(obs.Current("hID"))
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            ' Passes the navigator's filter so Find offers only bundle heads.
            Dim id As Object = HisabSys.ZENVAREX.Dialogs.Search.ShowListed(RecNavigator1.TableName, RecNavigator1.IdField, "nm", Me.Text, RecNavigator1.TableParent.Filter)
            If id IsNot Nothing Then
                With RecNavigator1
                    .GotoID(id)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try

            Dim s As String = ""
            ' The printed list covers every active account in acclist, not only bundles.
            s = "SELECT A.*,B.nm AS under_nm FROM acclist A LEFT JOIN acclist B ON A.underGroupID = B.hID WHERE A.is_inactive = 'False' ORDER BY A.hID "

            Dim l As New HisabSys.Reports.tLINES("frmHeadListBundle", HisabSys.Reports.eLinesTyp.File)
            With l
                Dim tl As String
                tl = .Line("Account Ledger List", HisabSys.eHoriAlign.Center, HisabSys.eEscPrint.Underline, HisabSys.eStrngCase.Upper)
                .ToFile(.Line(HisabSys.BusinessData.Options.Company.Name, HisabSys.eHoriAlign.Center))
                .ToFile(tl)
                .ToFile(.Line("Created On: " & .DateCur, HisabSys.eHoriAlign.Center))
                .ToFile("")
                Dim n As String, iD As String, underGr As String, GrLed As String, u2 As String, st As String
                n = "Name" : iD = "Identifier" : underGr = "Under group" : GrLed = "Group/Ledger"
                u2 = .Replicate("-")
                st = .Col(n, 20) & .Col(iD, 20) & .Col(underGr, 20) & .Col(GrLed, 20)
                .ToFile(u2)
                .ToFile(st)
                .ToFile(u2)
                Dim obsT As New BindingSource
                obsT.DataSource = HisabSys.DataMaster.oSQL.openQuery(s, -100)
                For Each r As DataRow In obsT.DataSource.Rows
                    ' Repeats the title and column header at the top of each new page.
                    If .IsCurPageCompleted Then
                        .ToFile(tl)
                        .ToFile(u2)
                        .ToFile(st)
                        .ToFile(u2)
                    End If
                    ' is_ledger 0 prints as "Ledger Only", 1 as "Group and Ledger", and any other
                    ' value as "Group Only".
                    n = r("nm").ToString : iD = r("identifier").ToString() : underGr = r("under_nm").ToString : GrLed = IIf(r("is_ledger") = 0, "Ledger Only", IIf(r("is_ledger") = 1, "Group and Ledger", "Group Only"))
                    .ToFile(.Col(n, 20) & .Col(iD, 20) & .Col(underGr, 20) & .Col(GrLed, 20))
                Next
                .ToFile("")
                .ToFile(.LinePad(" End of report "))
                .FileStop()
                Dim f As New HisabSys.Reports.tPgSettings
                With f
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(50, 100, 10, 20)
                    With .AutoPgNo
                    End With
                End With
                HisabSys.Reports.TextFile.PreviewCustom(.FileNameLast, f)
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnDetails_Click(sender As Object, e As EventArgs) Handles btnDetails.Click
        ' With no current head there is no ID to pass to the details form.
        If obs.Count = 0 Then
            Exit Sub
        End If
        Dim f As New frmCompositeAccDetails
        f.Text = obs.Current("nm").ToString
        f.myAccName = obs.Current("nm").ToString
        f.myAccID = obs.Current("hID").ToString
        Try
            If f.ShowDialog = DialogResult.OK Then

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        Finally
            f.Dispose()
        End Try

        ' Navigating again after the dialog closes reloads the grid, so changes made in the
        ' details form are shown.
        If obs.Count > 0 Then
            With RecNavigator1
                .GotoID(obs.Current("hID"))
            End With
        End If

    End Sub

    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' The hID selected here is CompositeAccHead's own row ID, not the component
                ' account's ID.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and MasterAccHID = " & obs.Current("hID").ToString, -100)

                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and MasterAccHID = " & obs.Current("hID").ToString, -100)
            Else
                ' The "1 = 0" join returns no rows but keeps the column layout, so the grid stays
                ' shaped when no head is current.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and 1 = 0", -100)

                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and 1 = 0", -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmHeadListBundle_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If obs.Count > 0 Then
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and MasterAccHID = " & obs.Current("hID").ToString, -100)

            Else
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and 1 = 0", -100)

                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and 1 = 0", -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
