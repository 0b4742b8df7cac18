' Shows the items that have stock for sale in a grid, lets the user narrow the list by up to two
' name fragments, and returns the chosen row to the caller. The caller sets myPrevItem before
' showing the form, and the load step then focuses that item's row. A single BindingSource feeds
' the grid, and its current row is the selection. When the form is disposed, that row's hID and
' SignedSaleQty are copied into myChoice and myChoiceQty for the caller to read.
Namespace HisabGST
Public Class frmItemListsStockGrid
    Inherits HisabSys.oFormBase
    ''' <summary>
    ''' Shared by load, search and dispose: it is re-pointed at each new query, and its Current row
    ''' is what gets returned.
    ''' </summary>
    Dim obs As New BindingSource

    Public Property myPrevItem As Integer = 0
    Public Property myChoice As Integer = 0
    Public Property myEntryMode As String = ""
    Public Property myChoiceQty As Decimal = 0
    Public Property myJournal_Dt As Date = Today

    Private Sub frmItemListsStockGrid_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' With no rows, myChoice and myChoiceQty keep their earlier values, which are 0 unless
            ' the caller set them.
            If obs.Count > 0 Then
                myChoice = obs.Current("hID")
                myChoiceQty = obs.Current("SignedSaleQty")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmItemListsStockGrid_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Lets the form's KeyPress handler see Enter even while the grid has focus.
            Me.KeyPreview = True

            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ltrim(rtrim(nm)) as nm,packing,SignedSaleQty,hID from ItemStockForSaleList ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            Me.GridControl1.DataSource = obs
            Me.GridControl1.Focus()

            If myPrevItem > 0 Then
                With Me.GridView1
                    Dim Col = .Columns("hID")
                    ' Searches the hID column by display text starting at row 0. A negative handle
                    ' means the item is not listed, and then no row is preselected.
                    Dim RowHandle = .LocateByDisplayText(0, Col, myPrevItem.ToString)
                    If RowHandle >= 0 Then
                        .FocusedRowHandle = RowHandle
                        .SelectRow(RowHandle)
                    End If
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub
    Private Sub frmItemListsStockGrid_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Enter accepts the focused row by closing the form.
        If e.KeyChar = ChrW(13) Then
            Me.Close()
        End If
    End Sub
    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim sWhr As String = ""
        ' With both boxes filled, a name must contain both fragments, e.g. "sug" and "5kg" give
        ' where nm like '%sug%' AND nm like '%5kg%'. Single quotes are doubled.
        If Len(Me.TxtBox1.Text.Trim) > 0 And Len(Me.TxtBox2.Text.Trim) > 0 Then
            sWhr = "where nm like '%" & Me.TxtBox1.Text.Trim.Replace("'", "''") & "%' AND nm like '%" & Me.TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(Me.TxtBox1.Text.Trim) > 0 And Len(Me.TxtBox2.Text.Trim) = 0 Then
            sWhr = "where nm like '%" & Me.TxtBox1.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(Me.TxtBox1.Text.Trim) = 0 And Len(Me.TxtBox2.Text.Trim) > 0 Then
            sWhr = "where nm like '%" & Me.TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            sWhr = ""
        End If

        If Len(sWhr) > 0 Then
            Me.obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ltrim(rtrim(nm)) as nm,SignedSaleQty,hID from ItemStockForSaleList " & sWhr & " ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
        Else
            Me.obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ltrim(rtrim(nm)) as nm,SignedSaleQty,hID from ItemStockForSaleList ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
        End If

        If obs.Count > 0 Then
            Me.GridControl1.DataSource = obs
            Me.GridControl1.Focus()
        Else
            ' An empty result restores the full list. The grid is already bound to obs, so it
            ' shows all rows again.
            MessageBox.Show("No item having stock available")
            Me.obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ltrim(rtrim(nm)) as nm,SignedSaleQty,hID from ItemStockForSaleList ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            Me.TxtBox1.Focus()
        End If

    End Sub
End Class
End Namespace
