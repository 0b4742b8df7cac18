' Lists active items with PrimaryLavelID 3 and is_ledger below 2, lets the user narrow the list by
' one or two name fragments, and on disposal stores the current row's hID in myChoice. Load fills
' the shared BindingSource once. The search button replaces its data source with a filtered or
' full query and rebinds the list. Enter or double-click closes the form.
Imports DevExpress.XtraEditors
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmManufactItemList
    Dim obs As New BindingSource
    Dim _myChoice As Integer = 0


    Public Property myChoice As String
        Get
            Return _myChoice
        End Get
        Set(ByVal value As String)
            _myChoice = value
        End Set
    End Property

    ''' <summary>
    ''' The choice is taken only when the form is disposed, so a caller reads myChoice afterwards;
    ''' an empty list leaves the earlier value in place.
    ''' </summary>
    Private Sub frmManufactItemList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try

            If obs.Count > 0 Then
                _myChoice = obs.Current("hID")
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmManufactItemList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.KeyPreview = True
            obs.DataSource = oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=3 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With Me.ItemList1
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            Me.ItemList1.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmManufactItemList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.Close()
        End If
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles ItemList1.DoubleClick
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strQry As String = ""
        ' If both boxes are filled, the query gets two ANDed LIKE tests, so "steel" and "rod"
        ' match only names containing both. One filled box gives a single test, and two empty
        ' boxes give no name filter.
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            ' Doubling single quotes keeps a fragment that contains an apostrophe inside the
            ' quoted SQL string literal.
            strQry = "where nm like '%" & Me.TxtBox1.Text.Trim.Replace("'", "''") & "%' AND nm like '%" & Me.TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            strQry = "where nm like '%" & Me.TxtBox1.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            strQry = "where nm like '%" & Me.TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            strQry = ""
        End If
        If Len(strQry) > 0 Then
            ' The fragment already starts with where, so the fixed item conditions are joined to
            ' it with AND.
            obs.DataSource = oSQL.openQuery("select nm,hID from items " & strQry & " AND is_inactive = 'False' AND PrimaryLavelID=3 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
        Else
            obs.DataSource = oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=3 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
        End If

        If obs.Count > 0 Then
            With Me.ItemList1
                .DataSource = obs
            End With
            Me.ItemList1.Focus()
        Else
            ' An empty result shows a message, restores the full unfiltered list and returns focus
            ' to the first search box for another try.
            MessageBox.Show("No item having stock available")
            obs.DataSource = oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=3 AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With Me.ItemList1
                .DataSource = obs
            End With
            Me.TxtBox1.Focus()
        End If


    End Sub
End Class

End Namespace
