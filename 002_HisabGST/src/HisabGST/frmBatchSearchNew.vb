' Lets a user pick an item, then one of that item's batches, then a transaction to open in a
' detail dialog. The item list fills on load, and choosing an item (double-click or Enter) fills
' the batch list. Choosing a batch fills the grid with that item-and-batch's transactions. When
' ChkBox1 is checked, batches and transactions are gathered from the current database plus up to
' four previous-year connections. The three BindingSource fields carry the selection from one step
' to the next, so the item chosen must stay current while batches and transactions are loaded.
Imports HisabSys
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmBatchSearchNew
    ''' <summary>
    ''' Holds the items loaded on form load; its current row's hID is the itemID used by every later
    ''' batch and transaction query.
    ''' </summary>
    Private obsItemList As New BindingSource()
    ''' <summary>
    ''' Holds the batch list for the chosen item; its current row's batch value filters the
    ''' transaction queries together with the item's hID.
    ''' </summary>
    Private obsBatchList As New BindingSource()
    ''' <summary>
    ''' Feeds the grid once a batch is chosen; the grid's Enter and double-click handlers read hID
    ''' and journalguid from its current row, and its Count stays 0 until a batch has been loaded.
    ''' </summary>
    Private obsCurrentItemTran As New BindingSource()

    ''' <summary>
    ''' Loads the item list and prepares the grid's columns and look before any data is chosen; any
    ''' failure is reported through clsCommon.ShowError and the form stays open.
    ''' </summary>
    Private Sub frmBatchSearchNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' With KeyPreview on, key events reach the form before the focused control.
            Me.KeyPreview = True

            ' Only rows whose is_inactive column equals the text 'False' and whose is_ledger is
            ' below 2 are listed, sorted by name; hID is fetched alongside nm so later queries can
            ' filter by it.
            obsItemList.DataSource = DataMaster.oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND is_ledger < 2 ORDER BY nm", eConnString.Bussiness, -100)
            With ItemList1
                .DataSource = obsItemList
                .DisplayMember = "nm"
            End With


            ' The "where 1 = 0" query returns no rows but gives the grid its columns, so the
            ' column setup below, including Columns(3), has something to work on before any batch
            ' is chosen.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,journalguid from currentitemtran where 1 = 0 ", eConnString.Bussiness, -100)
            With DataGridView1

                '--- ensures right scrollbar
                .ScrollBars = ScrollBars.Vertical

                '--- make datagridview readonly so no cell edit risks
                .ReadOnly = True

                '--- just disabled alternate colouring so can impress with conditional coloured rows ... :)
                .AlternatingRowOn = False

                .RowHeades.HeadersWidth = 40
            End With

            ' Captions and widths pair with the grid columns by position, so Transaction,
            ' journalguid and hID each get a width of 0.
            With DataGridView1.ColDisplay
                .CaptionList = "Date, Bill, Party,Quantity, Transaction,journalguid,hID"
                .WidthList = "100,120,250,90,0,0,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            ' Keeps the grid's current font family and changes only the size to 12.
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' Column 3 is totsaleqty; "n0" shows it with group separators and no decimals, so
            ' 12345 displays as 12,345 in a culture that groups by thousands.
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n0"

            ' Puts focus in the item list so the user can move with the arrow keys and press Enter
            ' straight away.
            ItemList1.Select()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the batch list for the current item, then moves focus to it. The Enter key handler
    ''' below does the same work.
    ''' </summary>
    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles ItemList1.DoubleClick
        Try
            ' With no items there is no current row, and reading Current("hID") would fail, so
            ' nothing is loaded.
            If obsItemList.Count > 0 Then
                ' Checked means batches are collected across the current and previous-year
                ' databases; unchecked means the current database only.
                If ChkBox1.Checked = True Then
                    Dim dtblCurrentItemTran As New DataTable
                    Dim dtblCurrentItemTranPrevious As New DataTable
                    Dim dtblCurrentItemTranPrevious2 As New DataTable
                    Dim dtblCurrentItemTranPrevious3 As New DataTable
                    Dim dtblCurrentItemTranPrevious4 As New DataTable
                    Dim dtblCurrentItemTranAll As New DataTable
                    Dim dcDataColumn As New DataColumn
                    ' The zero-row query gives the merged table a batch column with the schema the
                    ' database reports, so rows from every year can be copied into it.
                    dtblCurrentItemTranAll = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where 1 = 0", eConnString.Bussiness, -100)
                    ' The itemID is the item's hID concatenated unquoted into the SQL.
                    dtblCurrentItemTran = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, eConnString.Bussiness, -100)

                    If dtblCurrentItemTran.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTran.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("batch") = dtblCurrentItemTran.Rows(i)("batch")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    ' Each previous-year connection is queried only when its connection string is
                    ' not blank. When it is blank, the matching table stays the empty DataTable
                    ' created above, so its copy loop is skipped and the later Dispose still has
                    ' an object to act on.
                    If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                        dtblCurrentItemTranPrevious = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If
                    If dtblCurrentItemTranPrevious.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("batch") = dtblCurrentItemTranPrevious.Rows(i)("batch")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    If Len(oOPTION1.ConnPreviousYear2.Trim) > 0 Then
                        dtblCurrentItemTranPrevious2 = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear2, Nothing, -100)
                    End If
                    If dtblCurrentItemTranPrevious2.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious2.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("batch") = dtblCurrentItemTranPrevious2.Rows(i)("batch")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    If Len(oOPTION1.ConnPreviousYear3.Trim) > 0 Then
                        dtblCurrentItemTranPrevious3 = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear3, Nothing, -100)
                    End If
                    If dtblCurrentItemTranPrevious3.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious3.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("batch") = dtblCurrentItemTranPrevious3.Rows(i)("batch")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    If Len(oOPTION1.ConnPreviousYear4.Trim) > 0 Then
                        dtblCurrentItemTranPrevious4 = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear4, Nothing, -100)
                    End If
                    If dtblCurrentItemTranPrevious4.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious4.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("batch") = dtblCurrentItemTranPrevious4.Rows(i)("batch")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    ' ToTable(True, "batch") keeps one row per distinct batch, so a batch that
                    ' appears in several years is listed once. For example, current {B1, B2} plus
                    ' previous {B2, B3} gives four merged rows but three listed batches: B1, B2
                    ' and B3. No ORDER BY is applied on this path, unlike the unchecked path.
                    obsBatchList.DataSource = dtblCurrentItemTranAll.DefaultView.ToTable(True, "batch")

                    ' The list is bound to the new table that ToTable returned, so the per-year
                    ' tables and the merged table can be disposed here without emptying the batch
                    ' list.
                    dtblCurrentItemTran.Dispose()
                    dtblCurrentItemTran = Nothing

                    dtblCurrentItemTranPrevious.Dispose()
                    dtblCurrentItemTranPrevious = Nothing

                    dtblCurrentItemTranPrevious2.Dispose()
                    dtblCurrentItemTranPrevious2 = Nothing

                    dtblCurrentItemTranPrevious3.Dispose()
                    dtblCurrentItemTranPrevious3 = Nothing

                    dtblCurrentItemTranPrevious4.Dispose()
                    dtblCurrentItemTranPrevious4 = Nothing

                    dtblCurrentItemTranAll.Dispose()
                    dtblCurrentItemTranAll = Nothing
                Else
                    ' The unchecked path asks the current database alone and sorts the batches by
                    ' name.
                    obsBatchList.DataSource = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " ORDER BY batch", eConnString.Bussiness, -100)
                End If

                ' The list is rebound on every call; obsBatchList keeps the same object, and only
                ' its DataSource changes.
                With BatchList1
                    .DataSource = obsBatchList
                    .DisplayMember = "batch"
                End With
                BatchList1.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Enter-key version of the item double-click. It reaches the same result, but it builds the
    ''' merged table's batch column by hand instead of from a zero-row query.
    ''' </summary>
    Private Sub ItemList1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ItemList1.KeyPress
        ' Other keys fall through untouched, so typing in the item list keeps its normal
        ' behaviour.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Try
                If obsItemList.Count > 0 Then
                    If ChkBox1.Checked = True Then
                        Dim dtblCurrentItemTran As New DataTable
                        Dim dtblCurrentItemTranPrevious As New DataTable
                        Dim dtblCurrentItemTranPrevious2 As New DataTable
                        Dim dtblCurrentItemTranPrevious3 As New DataTable
                        Dim dtblCurrentItemTranPrevious4 As New DataTable
                        Dim dtblCurrentItemTranAll As New DataTable
                        Dim dcDataColumn As New DataColumn
                        ' The column is typed String and accepts nulls, so batch values from any
                        ' year, including missing ones, can be copied in without a type or null
                        ' error.
                        With dcDataColumn
                            .DataType = System.Type.GetType("System.String")
                            .ColumnName = "batch"
                            .AllowDBNull = True
                        End With
                        dtblCurrentItemTranAll.Columns.Add(dcDataColumn)

                        dtblCurrentItemTran = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, eConnString.Bussiness, -100)

                        If dtblCurrentItemTran.Rows.Count > 0 Then
                            For i As Integer = 0 To dtblCurrentItemTran.Rows.Count - 1
                                Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                                dr("batch") = dtblCurrentItemTran.Rows(i)("batch")
                                dtblCurrentItemTranAll.Rows.Add(dr)
                            Next
                        End If


                        ' Same rule as the double-click handler: a blank previous-year connection
                        ' string skips that year and leaves its table empty.
                        If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                            dtblCurrentItemTranPrevious = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear, Nothing, -100)
                        End If
                        If dtblCurrentItemTranPrevious.Rows.Count > 0 Then
                            For i As Integer = 0 To dtblCurrentItemTranPrevious.Rows.Count - 1
                                Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                                dr("batch") = dtblCurrentItemTranPrevious.Rows(i)("batch")
                                dtblCurrentItemTranAll.Rows.Add(dr)
                            Next
                        End If


                        If Len(oOPTION1.ConnPreviousYear2.Trim) > 0 Then
                            dtblCurrentItemTranPrevious2 = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear2, Nothing, -100)
                        End If
                        If dtblCurrentItemTranPrevious2.Rows.Count > 0 Then
                            For i As Integer = 0 To dtblCurrentItemTranPrevious2.Rows.Count - 1
                                Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                                dr("batch") = dtblCurrentItemTranPrevious2.Rows(i)("batch")
                                dtblCurrentItemTranAll.Rows.Add(dr)
                            Next
                        End If

                        If Len(oOPTION1.ConnPreviousYear3.Trim) > 0 Then
                            dtblCurrentItemTranPrevious3 = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear3, Nothing, -100)
                        End If
                        If dtblCurrentItemTranPrevious3.Rows.Count > 0 Then
                            For i As Integer = 0 To dtblCurrentItemTranPrevious3.Rows.Count - 1
                                Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                                dr("batch") = dtblCurrentItemTranPrevious3.Rows(i)("batch")
                                dtblCurrentItemTranAll.Rows.Add(dr)
                            Next
                        End If

                        If Len(oOPTION1.ConnPreviousYear4.Trim) > 0 Then
                            dtblCurrentItemTranPrevious4 = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString, oOPTION1.ConnPreviousYear4, Nothing, -100)
                        End If
                        If dtblCurrentItemTranPrevious4.Rows.Count > 0 Then
                            For i As Integer = 0 To dtblCurrentItemTranPrevious4.Rows.Count - 1
                                Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                                dr("batch") = dtblCurrentItemTranPrevious4.Rows(i)("batch")
                                dtblCurrentItemTranAll.Rows.Add(dr)
                            Next
                        End If

                        ' Duplicate batches across years collapse to one row here, the same as in
                        ' the double-click handler.
                        obsBatchList.DataSource = dtblCurrentItemTranAll.DefaultView.ToTable(True, "batch")

                        dtblCurrentItemTran.Dispose()
                        dtblCurrentItemTran = Nothing

                        dtblCurrentItemTranPrevious.Dispose()
                        dtblCurrentItemTranPrevious = Nothing

                        dtblCurrentItemTranPrevious2.Dispose()
                        dtblCurrentItemTranPrevious2 = Nothing

                        dtblCurrentItemTranPrevious3.Dispose()
                        dtblCurrentItemTranPrevious3 = Nothing

                        dtblCurrentItemTranPrevious4.Dispose()
                        dtblCurrentItemTranPrevious4 = Nothing

                        dtblCurrentItemTranAll.Dispose()
                        dtblCurrentItemTranAll = Nothing
                    Else
                        ' Current-database-only path, sorted by batch, identical to the
                        ' double-click handler's unchecked branch.
                        obsBatchList.DataSource = DataMaster.oSQL.openQuery("select distinct(batch) from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " ORDER BY batch", eConnString.Bussiness, -100)
                    End If

                    With BatchList1
                        .DataSource = obsBatchList
                        .DisplayMember = "batch"
                    End With
                    BatchList1.Focus()
                End If
            Catch ex As Exception
                Call clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads the transactions for the current item and the current batch into the grid, then moves
    ''' focus to the grid. It relies on obsItemList still pointing at the item whose batches are
    ''' listed, because the itemID is read from it again here.
    ''' </summary>
    Private Sub BatchList1_DoubleClick(sender As Object, e As EventArgs) Handles BatchList1.DoubleClick
        Try
            If obsBatchList.Count > 0 Then
                ' Checked means transactions for this item and batch are collected from the
                ' current database and every configured previous-year database.
                If ChkBox1.Checked = True Then
                    Dim dtblCurrentItemTran As New DataTable
                    Dim dtblCurrentItemTranPrevious As New DataTable
                    Dim dtblCurrentItemTranPrevious2 As New DataTable
                    Dim dtblCurrentItemTranPrevious3 As New DataTable
                    Dim dtblCurrentItemTranPrevious4 As New DataTable
                    Dim dtblCurrentItemTranAll As New DataTable
                    Dim dcDataColumn As New DataColumn
                    ' The zero-row query supplies the seven-column schema, so each year's rows can
                    ' be copied in column by column.
                    dtblCurrentItemTranAll = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,journalguid,hID from currentitemtran where 1 = 0", eConnString.Bussiness, -100)
                    ' The batch value is passed through oLIB.Strings.ToSave before it is
                    ' concatenated, while the itemID goes in unquoted. Rows come back sorted by
                    ' journal_dt.
                    dtblCurrentItemTran = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,journalguid,hID from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " AND batch = " & oLIB.Strings.ToSave(obsBatchList.Current("batch").ToString) & " ORDER BY journal_dt", eConnString.Bussiness, -100)
                    If dtblCurrentItemTran.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTran.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("journal_dt") = dtblCurrentItemTran.Rows(i)("journal_dt")
                            dr("voucher_id") = dtblCurrentItemTran.Rows(i)("voucher_id")
                            dr("party") = dtblCurrentItemTran.Rows(i)("party")
                            dr("totsaleqty") = dtblCurrentItemTran.Rows(i)("totsaleqty")
                            dr("dr_side") = dtblCurrentItemTran.Rows(i)("dr_side")
                            dr("journalguid") = dtblCurrentItemTran.Rows(i)("journalguid")
                            dr("hID") = dtblCurrentItemTran.Rows(i)("hID")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    ' Previous-year queries return the literal 'olditemtran' in place of
                    ' journalguid. Such rows therefore open the details dialog with that text as
                    ' myJournalGUID rather than a real GUID.
                    If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                        dtblCurrentItemTranPrevious = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,'olditemtran' as journalguid,hID from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " AND batch = " & oLIB.Strings.ToSave(obsBatchList.Current("batch").ToString) & " ORDER BY journal_dt", oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If
                    ' Years are appended one block after another: current first, then each
                    ' previous year in turn. Each block is date-sorted within itself, but the
                    ' merged grid is not re-sorted across blocks.
                    If dtblCurrentItemTranPrevious.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("journal_dt") = dtblCurrentItemTranPrevious.Rows(i)("journal_dt")
                            dr("voucher_id") = dtblCurrentItemTranPrevious.Rows(i)("voucher_id")
                            dr("party") = dtblCurrentItemTranPrevious.Rows(i)("party")
                            dr("totsaleqty") = dtblCurrentItemTranPrevious.Rows(i)("totsaleqty")
                            dr("dr_side") = dtblCurrentItemTranPrevious.Rows(i)("dr_side")
                            dr("journalguid") = dtblCurrentItemTranPrevious.Rows(i)("journalguid")
                            dr("hID") = dtblCurrentItemTranPrevious.Rows(i)("hID")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    ' Second previous-year connection; it is skipped when its connection string is
                    ' blank.
                    If Len(oOPTION1.ConnPreviousYear2.Trim) > 0 Then
                        dtblCurrentItemTranPrevious2 = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,'olditemtran' as journalguid,hID from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " AND batch = " & oLIB.Strings.ToSave(obsBatchList.Current("batch").ToString) & " ORDER BY journal_dt", oOPTION1.ConnPreviousYear2, Nothing, -100)
                    End If
                    If dtblCurrentItemTranPrevious2.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious2.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("journal_dt") = dtblCurrentItemTranPrevious2.Rows(i)("journal_dt")
                            dr("voucher_id") = dtblCurrentItemTranPrevious2.Rows(i)("voucher_id")
                            dr("party") = dtblCurrentItemTranPrevious2.Rows(i)("party")
                            dr("totsaleqty") = dtblCurrentItemTranPrevious2.Rows(i)("totsaleqty")
                            dr("dr_side") = dtblCurrentItemTranPrevious2.Rows(i)("dr_side")
                            dr("journalguid") = dtblCurrentItemTranPrevious2.Rows(i)("journalguid")
                            dr("hID") = dtblCurrentItemTranPrevious2.Rows(i)("hID")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    If Len(oOPTION1.ConnPreviousYear3.Trim) > 0 Then
                        dtblCurrentItemTranPrevious3 = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,'olditemtran' as journalguid,hID from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " AND batch = " & oLIB.Strings.ToSave(obsBatchList.Current("batch").ToString) & " ORDER BY journal_dt", oOPTION1.ConnPreviousYear3, Nothing, -100)
                    End If
                    If dtblCurrentItemTranPrevious3.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious3.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("journal_dt") = dtblCurrentItemTranPrevious3.Rows(i)("journal_dt")
                            dr("voucher_id") = dtblCurrentItemTranPrevious3.Rows(i)("voucher_id")
                            dr("party") = dtblCurrentItemTranPrevious3.Rows(i)("party")
                            dr("totsaleqty") = dtblCurrentItemTranPrevious3.Rows(i)("totsaleqty")
                            dr("dr_side") = dtblCurrentItemTranPrevious3.Rows(i)("dr_side")
                            dr("journalguid") = dtblCurrentItemTranPrevious3.Rows(i)("journalguid")
                            dr("hID") = dtblCurrentItemTranPrevious3.Rows(i)("hID")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    ' Fourth and last previous-year connection; after it, the merged table holds
                    ' every year's rows for this item and batch.
                    If Len(oOPTION1.ConnPreviousYear4.Trim) > 0 Then
                        dtblCurrentItemTranPrevious4 = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,'olditemtran' as journalguid,hID from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " AND batch = " & oLIB.Strings.ToSave(obsBatchList.Current("batch").ToString) & " ORDER BY journal_dt", oOPTION1.ConnPreviousYear4, Nothing, -100)
                    End If
                    If dtblCurrentItemTranPrevious4.Rows.Count > 0 Then
                        For i As Integer = 0 To dtblCurrentItemTranPrevious4.Rows.Count - 1
                            Dim dr As DataRow = dtblCurrentItemTranAll.NewRow
                            dr("journal_dt") = dtblCurrentItemTranPrevious4.Rows(i)("journal_dt")
                            dr("voucher_id") = dtblCurrentItemTranPrevious4.Rows(i)("voucher_id")
                            dr("party") = dtblCurrentItemTranPrevious4.Rows(i)("party")
                            dr("totsaleqty") = dtblCurrentItemTranPrevious4.Rows(i)("totsaleqty")
                            dr("dr_side") = dtblCurrentItemTranPrevious4.Rows(i)("dr_side")
                            dr("journalguid") = dtblCurrentItemTranPrevious4.Rows(i)("journalguid")
                            dr("hID") = dtblCurrentItemTranPrevious4.Rows(i)("hID")
                            dtblCurrentItemTranAll.Rows.Add(dr)
                        Next
                    End If

                    ' Binding goes through obsCurrentItemTran rather than straight to the table,
                    ' so the grid's Enter and double-click handlers can read the selected row's
                    ' hID and journalguid from it.
                    obsCurrentItemTran.DataSource = dtblCurrentItemTranAll
                    DataGridView1.DataSource = obsCurrentItemTran

                    dtblCurrentItemTran.Dispose()
                    dtblCurrentItemTran = Nothing

                    dtblCurrentItemTranPrevious.Dispose()
                    dtblCurrentItemTranPrevious = Nothing

                    dtblCurrentItemTranPrevious2.Dispose()
                    dtblCurrentItemTranPrevious2 = Nothing

                    dtblCurrentItemTranPrevious3.Dispose()
                    dtblCurrentItemTranPrevious3 = Nothing

                    dtblCurrentItemTranPrevious4.Dispose()
                    dtblCurrentItemTranPrevious4 = Nothing

                    dtblCurrentItemTranAll.Dispose()
                    dtblCurrentItemTranAll = Nothing
                Else
                    ' Both paths bind the grid through obsCurrentItemTran.
                    ' The Enter and double-click handlers on the grid take hID and journalguid
                    ' from that source's current row.
                    obsCurrentItemTran.DataSource = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,journalguid,hID from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " AND batch = " & oLIB.Strings.ToSave(obsBatchList.Current("batch").ToString) & " ORDER BY journal_dt", eConnString.Bussiness, -100)

                    DataGridView1.DataSource = obsCurrentItemTran
                End If
                ' Focus moves to the grid on both paths, so Enter can continue straight into the
                ' details dialog.
                DataGridView1.Focus()
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Enter-key version of the batch double-click. The checked path delegates to that handler,
    ''' which binds the grid and sets focus itself; binding and focusing again below then repeats
    ''' that step with the same source.
    ''' </summary>
    Private Sub BatchList1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BatchList1.KeyPress
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then
                If obsBatchList.Count > 0 Then
                    If ChkBox1.Checked = True Then
                        ' EventArgs.Empty is passed because the double-click handler ignores its
                        ' event arguments.
                        BatchList1_DoubleClick(sender, EventArgs.Empty)
                    Else
                        ' Current-database-only query, matching the double-click handler's
                        ' unchecked branch.
                        obsCurrentItemTran.DataSource = DataMaster.oSQL.openQuery("select journal_dt,voucher_id,party,totsaleqty,dr_side,journalguid,hID from currentitemtran where itemID = " & obsItemList.Current("hID").ToString & " AND batch = " & oLIB.Strings.ToSave(obsBatchList.Current("batch").ToString) & " ORDER BY journal_dt", eConnString.Bussiness, -100)
                    End If

                    DataGridView1.DataSource = obsCurrentItemTran

                    DataGridView1.Focus()
                End If
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Colours whole rows by column 4, which is dr_side in the grid's column order (journal_dt,
    ''' voucher_id, party, totsaleqty, dr_side, ...).
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' Every row is recoloured on each formatting event, not only e.RowIndex. Because a row's
        ' colour depends only on its own dr_side, repeating the loop gives the same colours.
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' The cell value is an Object compared late-bound with 0. A dr_side of 1 gives
            ' LightBlue, while 0 or a negative value gives LightGoldenrodYellow.
            If DataGridView1.Item(4, row.Index).Value > 0 Then
                row.DefaultCellStyle.BackColor = Color.LightBlue
            Else
                row.DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
            End If
        Next
    End Sub

    ''' <summary>
    ''' On Enter, opens the details dialog for the grid's current transaction; other keys are left
    ''' to the grid.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Count is 0 before any batch is chosen, because the load-time empty table was bound
            ' to the grid directly, not through obsCurrentItemTran.
            If obsCurrentItemTran.Count > 0 Then
                ' Using disposes the dialog once ShowDialog returns, whichever way it was closed.
                Using oSearch As New HisabGST.BatchSearchDetails()
                    oSearch.Text = "Batch Details"
                    ' myHID receives the transaction row's own hID, not the item's hID from
                    ' obsItemList.
                    oSearch.myHID = obsCurrentItemTran.Current("hID")
                    ' For rows merged from a previous year, this value is the text 'olditemtran'
                    ' set by those queries.
                    oSearch.myJournalGUID = obsCurrentItemTran.Current("journalguid").ToString
                    ' The dialog result is checked but nothing follows, so OK and Cancel leave
                    ' this form in the same state.
                    If oSearch.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    End If
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mouse counterpart of the Enter handler above; it opens the same dialog with the same two
    ''' values from obsCurrentItemTran's current row.
    ''' </summary>
    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        If obsCurrentItemTran.Count > 0 Then
            Using oSearch As New HisabGST.BatchSearchDetails()
                oSearch.Text = "Batch Details"
                oSearch.myHID = obsCurrentItemTran.Current("hID")
                oSearch.myJournalGUID = obsCurrentItemTran.Current("journalguid").ToString
                ' As with Enter, the dialog's result does not change anything on this form.
                If oSearch.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                End If
            End Using
        End If
    End Sub
    
End Class
End Namespace
