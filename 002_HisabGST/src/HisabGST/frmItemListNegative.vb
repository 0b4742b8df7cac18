' Lets the user pick one item from a name-sorted list of active items that meet a fixed filter,
' optionally narrowed by one or two name fragments. Pressing Enter or double-clicking the list
' closes the form. The hID of the list's current row is captured only when the form is disposed,
' so callers read myChoice after disposal.
Namespace HisabGST
Public Class frmItemListNegative
    Private obs As New BindingSource()

    Private _myChoice As Integer = 0

    ''' <summary>
    ''' The String value is converted to and from the Integer field, and stays 0 until a row is
    ''' captured or a value is set.
    ''' </summary>
    Public Property myChoice As String
        Get
            Return _myChoice
        End Get
        Set(ByVal value As String)
            'Set it to the class level variable so the value can be retrieved later
            _myChoice = value
        End Set
    End Property

    Private Sub frmItemListNegative_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' On an empty list there is no current row, so the previous value is kept.
            If obs.Count > 0 Then
                _myChoice = obs.Current("hID")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmItemListNegative_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Enter reaches the form-level KeyPress from any control, so Enter in a search box
            ' also closes the form.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=2 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With ItemList1
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            Me.ItemList1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmItemListNegative_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.Close()
        End If
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles ItemList1.DoubleClick
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strWHERE As String = ""

        ' Trimmed fragments have quotes doubled for the SQL literal; with "ab" and "cd" the clause
        ' becomes where nm like '%ab%' AND nm like '%cd%'.
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            strWHERE = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%' AND nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            strWHERE = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            strWHERE = "where nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            strWHERE = ""
        End If

        If Len(strWHERE) > 0 Then
            ' The fixed filter is appended with AND, so it needs the non-empty WHERE built above.
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from items " & strWHERE & " AND is_inactive = 'False' AND PrimaryLavelID=2 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
        Else
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=2 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
        End If
        If obs.Count > 0 Then
            With ItemList1
                .DataSource = obs
            End With
            Me.ItemList1.Focus()
        Else
            ' With no match, the full list is reloaded and focus goes back to the first search
            ' box.
            MessageBox.Show("No item having stock available")
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=2 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With ItemList1
                .DataSource = obs
            End With
            Me.TxtBox1.Focus()
        End If
    End Sub
End Class
End Namespace
