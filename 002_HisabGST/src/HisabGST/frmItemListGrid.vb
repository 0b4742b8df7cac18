' An item picker for entry screens. The caller sets myEntryMode, and optionally myPrevItem, before
' the form loads. Load fills the shared binding source from one of four stock views chosen by that
' mode and binds it to the grid, and Shown then moves focus to the previous item. The search
' button narrows the list by name. Pressing Enter closes the form, and on disposal the hID of the
' current row is copied into myChoice for the caller to read afterwards.
Imports System.Windows.Forms
Imports HisabSys
Namespace HisabGST
Public Class frmItemListGrid
    ''' <summary>
    ''' Shared by Load, search and Disposed; its current row is what becomes the chosen item.
    ''' </summary>
    Dim obs As BindingSource = New BindingSource

    ''' <summary>
    ''' Stays 0 when the list is empty at disposal, so callers can treat 0 as no selection.
    ''' </summary>
    Private _myChoice As Integer = 0
    ''' <summary>
    ''' Compared by exact string; any other value, including empty, falls through to the ItemStock
    ''' view.
    ''' </summary>
    Private _myEntryMode As String = ""
    ''' <summary>
    ''' Zero or less means no row is preselected in Shown.
    ''' </summary>
    Private _myPrevItem As Integer = 0
    Property myPrevItem As Integer
        Get
            Return _myPrevItem
        End Get
        Set(value As Integer)
            _myPrevItem = value
        End Set
    End Property

    Property myChoice As Integer
        Get
            Return _myChoice
        End Get
        Set(value As Integer)
            _myChoice = value
        End Set
    End Property

    Property myEntryMode As String
        Get
            Return _myEntryMode
        End Get
        Set(value As String)
            _myEntryMode = value
        End Set
    End Property

    ''' <summary>
    ''' Runs after Close, so the binding source still holds the row the user left focused; its hID
    ''' becomes the result.
    ''' </summary>
    Private Sub frmItemListGrid_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Try
            If obs.Count > 0 Then
                _myChoice = CInt(obs.Current("hID"))
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmItemListGrid_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the form's KeyPress see Enter even while the grid has focus.
            KeyPreview = True
            ' Sales adds SignedSaleQty>0 so only items with stock can be picked; Purchase Return
            ' reads ItemStockAll instead.
            If _myEntryMode = "Purchase Return" Then
                ' rtrim strips padding from nm and mfg so grid text and later display-text lookups
                ' are not padded.
                obs.DataSource = DataMaster.oSQL.openQuery("select rtrim(nm) as nm,rtrim(mfg) as mfg,SignedSaleQty,hID from ItemStockAll ORDER BY nm", eConnString.BussinessOrData, -100)
            ElseIf _myEntryMode = "Purchase" Then
                obs.DataSource = DataMaster.oSQL.openQuery("select rtrim(nm) as nm,rtrim(mfg) as mfg,SignedSaleQty,hID from ItemListMfgStock ORDER BY nm", eConnString.BussinessOrData, -100)
            ElseIf _myEntryMode = "Sales" Then
                obs.DataSource = DataMaster.oSQL.openQuery("select rtrim(nm) as nm,rtrim(mfg) as mfg,SignedSaleQty,hID from ItemListMfgStock WHERE SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
            Else
                obs.DataSource = DataMaster.oSQL.openQuery("select rtrim(nm) as nm,rtrim(mfg) as mfg,SignedSaleQty,hID from ItemStock ORDER BY nm", eConnString.BussinessOrData, -100)
            End If
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enter closes the form, which leads to Disposed recording the choice.
    ''' </summary>
    Private Sub frmItemListGrid_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.Close()
        End If
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim myQuery As String = ""
        ' Each non-empty box adds a LIKE term on nm; with both filled, both fragments must appear,
        ' in either order, so "para" and "500" match "Paracetamol 500". Single quotes are doubled
        ' so a name such as O'Neil stays inside the SQL literal.
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            myQuery = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%' AND nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            myQuery = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            myQuery = "where nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            myQuery = ""
        End If
        ' Only the Purchase Return and Purchase branches append the name filter; Sales and the
        ' default branch reload their unfiltered lists.
        If Len(myQuery) > 0 Then
            If _myEntryMode = "Purchase Return" Then
                ' Unlike Load, these queries do not rtrim nm and mfg.
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemStockAll " & myQuery & " ORDER BY nm", eConnString.BussinessOrData, -100)
            ElseIf _myEntryMode = "Purchase" Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock " & myQuery & " ORDER BY nm", eConnString.BussinessOrData, -100)
            ElseIf _myEntryMode = "Sales" Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock WHERE SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
            Else
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemStock ORDER BY nm", eConnString.BussinessOrData, -100)
            End If
        Else
            If _myEntryMode = "Purchase Return" Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemStockAll ORDER BY nm", eConnString.BussinessOrData, -100)
            ElseIf _myEntryMode = "Purchase" Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock ORDER BY nm", eConnString.BussinessOrData, -100)
            ElseIf _myEntryMode = "Sales" Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock WHERE SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
            Else
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemStock ORDER BY nm", eConnString.BussinessOrData, -100)
            End If
        End If

        ' When a search returns no rows, the full list for the mode is reloaded so the grid is
        ' never left empty, and focus goes back to the first search box.
        If obs.Count > 0 Then
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Else
            MessageBox.Show("No item having stock available")
            With GridControl1
                If _myEntryMode = "Purchase Return" Then
                    obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemStockAll ORDER BY nm", eConnString.BussinessOrData, -100)
                ElseIf _myEntryMode = "Purchase" Then
                    obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock ORDER BY nm", eConnString.BussinessOrData, -100)
                ElseIf _myEntryMode = "Sales" Then
                    obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock WHERE SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
                Else
                    obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemStock ORDER BY nm", eConnString.BussinessOrData, -100)
                End If
                .DataSource = obs
            End With
            TxtBox1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Shown fires after Load has bound the grid, so rows exist to search here.
    ''' </summary>
    Private Sub frmItemListGrid_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            If _myPrevItem > 0 Then
                Dim column As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns("hID")
                ' Searches from row 0 for a row whose hID display text equals the previous item; a
                ' negative handle means no match and the default focus is kept.
                Dim rHandle As Integer = GridView1.LocateByDisplayText(0, column, _myPrevItem.ToString)
                If rHandle >= 0 Then
                    GridView1.FocusedRowHandle = rHandle
                    GridView1.SelectRow(rHandle)
                End If
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
