' A pick-list dialog lists stocked items by name from ItemStockForSaleList through a BindingSource
' and lets the user narrow the list by one or two name fragments. Enter or a double-click closes
' it. On disposal the hID of the current row goes into myChoice for the caller; with no rows,
' myChoice keeps its earlier value, 0 by default.
Imports HisabSys
Imports HisabGST.HisabError
Namespace HisabGST
Public Class frmItemListStock
    Private obs As New BindingSource()
    Private _myChoice As Integer = 0
    Public Property myChoice As Integer
        Get
            Return _myChoice
        End Get
        Set(value As Integer)
            _myChoice = value
        End Set
    End Property

    ''' <summary>
    ''' The choice is captured only when the form is disposed, so myChoice shows the selection only
    ''' after that point.
    ''' </summary>
    Private Sub frmItemListStock_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            If obs.Count > 0 Then
                _myChoice = obs.Current("hID")
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub frmItemListStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets the form's KeyPress see Enter even while the list or a text box has
            ' focus.
            Me.KeyPreview = True
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ItemStockForSaleList ORDER BY nm")
            With ItemList1
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            ItemList1.Focus()


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub frmItemListStock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then Me.Close()
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles ItemList1.DoubleClick
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim sPrm As String = ""
        ' Single quotes are doubled so the text can sit inside a SQL string literal; for example,
        ' a'b becomes a''b.
        Dim sText1 As String = TxtBox1.Text.Trim.Replace("'", "''")
        Dim sText2 As String = TxtBox2.Text.Trim.Replace("'", "''")
        ' With both boxes filled, the name must contain both fragments in any order; for example,
        ' "red" and "box" match "box red large".
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            sPrm = "where nm like '%" & sText1 & "%'" & " AND nm like '%" & sText2 & "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            sPrm = "where nm like '%" & sText1 & "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            sPrm = "where nm like '%" & sText2 & "%'"
        Else
            sPrm = ""
        End If
        If Len(sPrm) > 0 Then
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ItemStockForSaleList " & sPrm & " ORDER BY nm")
        Else
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ItemStockForSaleList ORDER BY nm")
        End If
        ' If nothing matches, the full list is reloaded and focus returns to the first box for a
        ' new search.
        If obs.Count > 0 Then
            With ItemList1
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            ItemList1.Focus()
        Else
            MessageBox.Show("No item having stock available")
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ItemStockForSaleList ORDER BY nm")
            With ItemList1
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            TxtBox1.Focus()
        End If
    End Sub

End Class
End Namespace
