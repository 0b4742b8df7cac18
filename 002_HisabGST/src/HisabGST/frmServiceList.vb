' Shows a searchable list of active items where PrimaryLavelID is 14 and is_ledger is below 2,
' sorted by name, and hands back the chosen row's hID through myChoice. Load fills a BindingSource
' from the items table and binds it to the list, and the search button rebuilds that query with up
' to two name filters. Enter or a double-click closes the form. The Disposed handler copies the
' current row's hID, so myChoice holds the selection only after disposal.
Imports System.Data.SqlClient
Imports DevExpress
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmServiceList
    Private obs As New BindingSource

    ''' <summary>
    ''' Backing field is Integer while the property is String, so a set such as "7" is converted and
    ''' stored as 7.
    ''' </summary>
    Private _myChoice As Integer = 0
    Public Property myChoice As String
        Get
            Return _myChoice
        End Get
        Set(ByVal value As String)
            _myChoice = value
        End Set
    End Property

    Private Sub frmServiceList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' With no rows there is no current row, so _myChoice keeps its earlier value, 0 by
            ' default.
            If obs.Count > 0 Then _myChoice = obs.Current("hID")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmServiceList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Lets the form's KeyPress see Enter even while the list has focus.
            Me.KeyPreview = True
            obs.DataSource = oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=14 AND is_ledger < 2 ORDER BY nm", eConnString.BussinessOrData, -100)
            With ItemList1
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            ItemList1.Focus()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmServiceList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.Close()
        End If
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles ItemList1.DoubleClick
        Me.Close()
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim wherec As String = ""
        ' Doubling single quotes lets each term sit inside a SQL string literal.
        Dim search1 As String = TxtBox1.Text.Trim.Replace("'", "''")
        Dim search2 As String = TxtBox2.Text.Trim.Replace("'", "''")
        ' For example, "red" and "" gives where nm like '%red%', while "red" and "tax" requires
        ' both substrings in the name.
        If (Len(TxtBox1.Text.Trim) > 0) And (Len(TxtBox2.Text.Trim) > 0) Then
            wherec = "where nm like '%" + search1 + "%' AND nm like '%" + search2 + "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            wherec = "where nm like '%" + search1 + "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            wherec = "where nm like '%" + search2 + "%'"
        Else
            wherec = ""
        End If
        ' The fixed filters follow the search terms with AND, so they need a where clause already
        ' present.
        If Len(wherec) > 0 Then
            obs.DataSource = oSQL.openQuery("select nm,hID from items " & wherec & " AND is_inactive = 'False' AND PrimaryLavelID=14 AND is_ledger < 2 ORDER BY nm", eConnString.BussinessOrData, -100)
        Else
            obs.DataSource = oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=14 AND is_ledger < 2 ORDER BY nm", eConnString.BussinessOrData, -100)
        End If
        If obs.Count > 0 Then
            With ItemList1
                .DataSource = obs
            End With
            ItemList1.Focus()
        Else
            ' With no matches, the full list is reloaded and focus returns to the first search
            ' box.
            MessageBox.Show("No item having stock available")
            With ItemList1
                obs.DataSource = oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=14 AND is_ledger < 2 ORDER BY nm", eConnString.BussinessOrData, -100)
                .DataSource = obs
            End With
            TxtBox1.Focus()
        End If
    End Sub
End Class
End Namespace
