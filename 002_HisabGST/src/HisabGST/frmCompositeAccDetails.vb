' Maintains the component accounts and amounts of one account, held as CompositeAccHead rows that
' link MasterAccHID (myAccID) to a ChildAccHID. The caller sets myAccID before showing the form.
' Load fills cboAcc with active ledger accounts and calls ShowAccounts. Add inserts a row for the
' chosen account and Delete removes the grid's current row by its hID. Both then call ShowAccounts
' again, so the grid always reflects the table. Exit closes with DialogResult.OK.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' The component accounts and amounts (CompositeAccHead) of one bundle account head: the account
''' twin of frmCompositeDetails.
''' </summary>
Public Class frmCompositeAccDetails

    Public Property myAccName As String = ""
    ''' <summary>
    ''' Keys every query, insert and grid listing, so it must be set before Load runs.
    ''' </summary>
    Public Property myAccID As Integer = 0

    Private Sub frmCompositeAccDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            With cboAcc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("SELECT nm,hID FROM acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                ' Starting with no account chosen makes btnAdd refuse until the user picks one.
                .SelectedIndex = -1
            End With
            ShowAccounts()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ShowAccounts()
        ' The master filter sits in the inner join's condition, which acts like a WHERE. The hID
        ' column is selected because btnDelete reads it from the current row.
        DataGridView1.DataSource = ParamSql.OpenTable("SELECT acclist.nm, CompositeAccHead.amount, CompositeAccHead.hID
                FROM CompositeAccHead INNER JOIN
                acclist ON CompositeAccHead.ChildAccHID = acclist.hID and MasterAccHID = @MasterAccHID", oSQL.Paramertic.MkParam("@MasterAccHID", SqlDbType.Int, myAccID))
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            If cboAcc.SelectedIndex = -1 Then
                cboAcc.Focus()
                Exit Sub
            End If
            ' Val takes the leading number of the text and yields 0 for empty or non-numeric
            ' input, e.g. "12.5x" gives 12.5 and "" gives 0.
            ParamSql.Execute("INSERT INTO CompositeAccHead (MasterAccHID, ChildAccHID, amount) VALUES (@MasterAccHID, @ChildAccHID, @amount)",
                oSQL.Paramertic.MkParam("@MasterAccHID", SqlDbType.Int, myAccID),
                oSQL.Paramertic.MkParam("@ChildAccHID", SqlDbType.Int, CInt(cboAcc.SelectedValue)),
                oSQL.Paramertic.MkParam("@amount", SqlDbType.Decimal, CDec(Val(txtAmount.Text))))
            ShowAccounts()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If DataGridView1.CurrentRow Is Nothing Then Exit Sub
            If MessageBox.Show("Want to delete this record ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The hID cell holds the CompositeAccHead key, so only that single link is
                ' removed, not the account.
                ParamSql.Execute("DELETE FROM CompositeAccHead WHERE hID = @hID", oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, DataGridView1.CurrentRow.Cells("hID").Value))
                ShowAccounts()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
