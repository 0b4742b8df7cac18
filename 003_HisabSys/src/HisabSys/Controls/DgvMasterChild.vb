' Shows a two-level grid: each master record is one row with a plus or minus image in column 0,
' and clicking that image inserts or removes rows under it that are filled with the matching child
' records. doLoad queries the master rows (FillOrders, or a given SQL) and hands them to
' MkGroupRows, which builds the columns on first use and one row per record, with the display text
' in cell 1 and the key in that cell's Tag. CellContentClick reads that key, asks GetDetails for
' the child rows and inserts one empty row per record. Each insert raises RowsAdded, which uses
' the shared fields clickedRow, fromRowIndex and toRowIndex to fill the inserted rows from a fresh
' GetDetails result. The refreshing flag keeps RowsAdded from filling anything while MkGroupRows
' adds master rows.
Imports System.ComponentModel

Namespace HisabSys.Controls
Public Class DgvMasterChild
    Inherits DataGridViewBase

#Region " Members "
    ''' <summary>
    ''' True only while MkGroupRows rebuilds the master rows; RowsAdded fills nothing while it is
    ''' set.
    ''' </summary>
    Dim refreshing As Boolean = False
    ''' <summary>
    ''' fromRowIndex and toRowIndex bound the detail rows inserted so far under the row being
    ''' expanded; CellContentClick sets them and RowsAdded reads them.
    ''' </summary>
    Dim fromRowIndex As Integer = 0
    Dim toRowIndex As Integer = 0
    ''' <summary>
    ''' Index of the master row last expanded or collapsed, reset to -1 on each reload; RowsAdded
    ''' only queries details when it is 0 or more.
    ''' </summary>
    Dim clickedRow As Integer = -1

    ''' <summary>
    ''' These bitmaps are new copies of the resources, owned and disposed by this control; plus
    ''' marks a collapsed master row, minus an expanded one and blank a detail row.
    ''' </summary>
    Dim plus As New Bitmap(My.Resources.plus)
    Dim minus As New Bitmap(My.Resources.minus)
    Dim blank As New Bitmap(My.Resources.blank)

#End Region

#Region " Contructors & Destructors "

    ''' <summary>
    ''' Fixes the grid as read-only, with no row headers and no adding, deleting, reordering or
    ''' resizing of rows by the user; the shadowing properties at the end of the class ignore later
    ''' assignments through this type.
    ''' </summary>
    Public Sub New()
        MyBase.AllowUserToAddRows = False
        MyBase.AllowUserToDeleteRows = False
        MyBase.AllowUserToOrderColumns = False
        MyBase.RowHeadersVisible = False
        MyBase.AllowUserToResizeRows = False
        MyBase.ReadOnly = True
        MyBase._RayDefaultState = False
        MyBase.AlternatingRowOn = False
        MyBase.ColumnHeadersVisible = True
        AddHandler RowsAdded, AddressOf dataGridView1_RowsAdded
        AddHandler CellContentClick, AddressOf dataGridView1_CellContentClick
    End Sub


    ''' <summary>
    ''' The bitmaps are disposed only when disposing is True, but the references are cleared in both
    ''' cases before the base class disposes.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If plus IsNot Nothing Then
                plus.Dispose()
            End If

            If minus IsNot Nothing Then
                minus.Dispose()
            End If

            If blank IsNot Nothing Then
                blank.Dispose()
            End If
        End If

        plus = Nothing
        minus = Nothing
        blank = Nothing
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Methods & Functions "

    ''' <summary>
    ''' Each call walks every row from fromRowIndex to toRowIndex, that is all detail rows inserted
    ''' so far, and writes detail record i into the i-th of them, so after the last insert all are
    ''' filled. Example: expanding row 3 with two records inserts row 4 (fills 4 from record 0),
    ''' then row 5 (fills 4 and 5 from records 0 and 1).
    ''' </summary>
    Private Sub dataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs)
        Dim i As Integer = 0, j As Integer = 0
        Dim row As DataGridViewRow = Rows(e.RowIndex)
        Dim detailsKey As New DataGridViewTextBoxCell
        Dim imagerow As DataGridViewImageCell
        Dim dtDetails As New DataTable

        ' Details are queried again on every call, with the key kept in the Tag of cell 1 of the
        ' clicked master row.
        If clickedRow >= 0 Then
            detailsKey = DirectCast(Rows(clickedRow).Cells(1), DataGridViewTextBoxCell)
            dtDetails = GetDetails(detailsKey.Tag.ToString())
        End If
        imagerow = DirectCast(Rows(e.RowIndex).Cells(0), DataGridViewImageCell)

        If Not refreshing Then
            i = 0
            For rowIndex As Integer = fromRowIndex To toRowIndex

                row = Rows(rowIndex)
                imagerow = DirectCast(Rows(rowIndex).Cells(0), DataGridViewImageCell)
                Dim nCols As Integer = 2

                ' Without RelatedDisplayFields the row only gets the blank image.
                If Not IsEmpty(Me.RelatedDisplayFields) Then
                    Dim sFields As String = Me.RelatedDisplayFields
                    ' Row is put first so that field positions match the columns MkGroupRows
                    ' built.
                    If Me.RowNumbering Then
                        sFields = "Row," & sFields
                    End If
                    Dim fields() As String = sFields.Split(",")
                    ' nCols is the last index, not a count: "Row,Qty,Price" gives 2, so cells 1 to
                    ' 3 are written; cell 0 is the image column, hence j + 1.
                    nCols = UBound(fields)

                    For j = 0 To nCols
                        Dim sField As String = fields(j).Trim
                        row.Cells(j + 1).Value = dtDetails.Rows(i)(sField)
                        ' Chosen from the runtime type of the value: Decimal and Int32 values are
                        ' right aligned when AutoAlignNumber is on, DateTime values get the short
                        ' date format "d" when AutoFormatDate is on.
                        Select Case dtDetails.Rows(i)(sField).GetType().ToString
                            Case "System.Decimal", "System.Integer", "System.Int32"
                                If Me.AutoAlignNumber_v Then
                                    row.Cells(j + 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                End If
                            Case "System.Date", "System.DateTime"
                                If Me.AutoFormatDate_v Then
                                    row.Cells(j + 1).Style.Format = "d"
                                End If
                        End Select

                        'add summing of numeric columns

                        If j + 1 > 1 Then
                            ' Cell 1 of a master row holds its display text, so sums are only
                            ' written from column 2 on. For a field listed in RelatedSumFields
                            ' whose value here is numeric, every numeric value of that field
                            ' across all detail records is added into this cell's Tag, and the Tag
                            ' is copied into the same column of the clicked master row.
                            If Not IsEmpty(Me.RelatedSumFields) Then
                                If IsNumeric(row.Cells(j + 1).Value) And oLIB.Strings.InList(sField, Me.RelatedSumFields) Then
                                    For Each rw As DataRow In dtDetails.Rows
                                        If IsNumeric(rw.Item(sField)) Then
                                            row.Cells(j + 1).Tag += rw.Item(sField)
                                        End If
                                    Next
                                    Me.Columns(sField).DefaultCellStyle.Alignment = row.Cells(j + 1).Style.Alignment
                                    Rows(clickedRow).Cells(j + 1).Value = row.Cells(j + 1).Tag
                                End If
                            End If
                        End If

                    Next
                End If

                ' Moves to the next detail record; the BLANK tag makes CellContentClick ignore
                ' clicks on detail rows.
                i += 1
                imagerow.Value = blank
                imagerow.Tag = "BLANK"
            Next

        Else
        End If
    End Sub

    ''' <summary>
    ''' Toggles a master row when its image cell is clicked: expanding inserts one empty row per
    ''' detail record below it, collapsing removes that many rows again.
    ''' </summary>
    Private Sub dataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim detailsRecords As Integer = 0
        Dim MasterRowKey As DataGridViewTextBoxCell
        Dim ImageCell As DataGridViewImageCell
        Dim dGrd1 As DataTable

        ' GetDetails returns Nothing without RelatedDisplayFields, so a message is shown and
        ' nothing toggles.
        If IsEmpty(Me.RelatedDisplayFields) Then
            ZENVAREX.Dialog.SplashMsg("The RelatedDisplayFields is blank !", 1.0F, 0, 0, "", 0, 0)
            Exit Sub
        End If

        ' -1 is the column header row.
        If e.RowIndex = -1 Then
            Exit Sub
        End If

        MasterRowKey = TryCast(Me.Rows(e.RowIndex).Cells(1), DataGridViewTextBoxCell)
        ImageCell = TryCast(Me.Rows(e.RowIndex).Cells(0), DataGridViewImageCell)
        ' Only column 0 of master rows reacts; detail rows carry the tag BLANK.
        If e.ColumnIndex = 0 And ImageCell.Tag.ToString() <> "BLANK" Then
            clickedRow = e.RowIndex
            dGrd1 = New DataTable
            dGrd1 = GetDetails(MasterRowKey.Tag.ToString())
            ' The record count serves both branches: the number of rows to insert or to remove.
            detailsRecords = dGrd1.Rows.Count

            ' Any tag other than EXPAND, including COLLAPS, takes the collapse branch. toRowIndex
            ' grows by one before each insert, so each RowsAdded sees the range of rows inserted
            ' so far.
            If ImageCell.Tag.ToString() = "EXPAND" Then
                ImageCell.Value = minus
                ImageCell.Tag = "COLLAPS"
                fromRowIndex = e.RowIndex + 1
                toRowIndex = e.RowIndex
                Dim dRow As DataRow
                For Each dRow In dGrd1.Rows
                    toRowIndex += 1
                    Me.Rows.Insert(toRowIndex, New DataGridViewRow())
                Next dRow
            Else
                ' Removing at the index just below the master row repeatedly shifts the next
                ' detail row up into that place; this relies on the query returning the same count
                ' as when the row was expanded.
                toRowIndex = e.RowIndex + 1
                For n = 0 To detailsRecords - 1
                    Me.Rows.RemoveAt(toRowIndex)
                Next
                ImageCell.Value = plus
                ImageCell.Tag = "EXPAND"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when MasterTable is empty or RelatedDisplayFields is blank. Otherwise
    ''' selects RelatedDisplayFields from RelatedTableName (or the master table) where
    ''' RelatedKeyField (or the master KeyField) equals the key, passed through ToSave when
    ''' MasterTable.KeyValueString is True and inserted as is otherwise.
    ''' </summary>
    Private Function GetDetails(ByVal customerId As String) As DataTable
        Dim r As DataTable = Nothing

        If Not Me.MasterTable.IsEmpty And Not IsEmpty(RelatedDisplayFields) Then
            Dim sql As String = ""
            Dim tName As String = RelatedTableName
            If IsEmpty(tName) Then tName = MasterTable.TableName
            Dim kField As String = RelatedKeyField
            If IsEmpty(kField) Then kField = MasterTable.KeyField
            If RowNumbering Then
                ' On SQL Server the Row column is numbered by ROW_NUMBER, ordered by the display
                ' fields.
                sql = "SELECT ROW_NUMBER() OVER(ORDER BY " & RelatedDisplayFields & ") AS Row," _
                    & RelatedDisplayFields & " FROM " & tName _
                    & " WHERE " & kField & " = " _
                    & IIf(Me.MasterTable.KeyValueString, ToSave(customerId.ToString()), customerId.ToString())
            Else
                sql = "SELECT " & RelatedDisplayFields & " FROM " & tName _
                     & " WHERE " & kField & " = " _
                     & IIf(Me.MasterTable.KeyValueString, ToSave(customerId.ToString()), customerId.ToString())
            End If

            ' Every database type other than SQL Server gets the plain query, replacing the one
            ' built above.
            If Me.DatabaseType <> eDataBaseTyp.SQLServer Then
                sql = "SELECT " & RelatedDisplayFields & " FROM " & tName _
                     & " WHERE " & kField & " = " _
                     & IIf(Me.MasterTable.KeyValueString, ToSave(customerId.ToString()), customerId.ToString())
            End If

            If Not IsEmpty(sql) Then
                ' The filter is joined to the key condition with AND; RelatedOrder follows it.
                If Not IsEmpty(Me.RelatedFilter) Then
                    sql += vbNewLine & " AND " & Me.RelatedFilter & vbNewLine
                End If

                If Not IsEmpty(Me.RelatedOrder) Then
                    sql += vbNewLine & " ORDER BY " & Me.RelatedOrder & vbNewLine
                End If

                ' MDB uses oMDB, SQLServer uses oSQL, and any other type uses oMySQL.
                If Me.DatabaseType = eDataBaseTyp.MDB Then
                    r = DataMaster.oMDB.openQuery(sql)
                ElseIf Me.DatabaseType = eDataBaseTyp.SQLServer Then
                    r = DataMaster.oSQL.openQuery(sql, -100)
                Else
                    r = DataMaster.oMySQL.openQuery(sql)
                End If

                ' Other databases get the Row column numbered here, in the order the rows came back.
                If Me.RowNumbering AndAlso Me.DatabaseType <> eDataBaseTyp.SQLServer AndAlso r IsNot Nothing Then
                    r.Columns.Add("Row", GetType(Integer))
                    For n As Integer = 0 To r.Rows.Count - 1
                        r.Rows(n)("Row") = n + 1
                    Next
                End If
            End If
        End If

        Return r
    End Function

    ''' <summary>
    ''' Returns the master records, key field and display field, or Nothing when MasterTable is
    ''' empty.
    ''' </summary>
    Private Function FillOrders() As DataTable
        Dim r As DataTable = Nothing
        If Not MasterTable.IsEmpty Then
            Dim sql As String = ""
            ' With RelatedTableName blank, GetDetails reads details from the master table itself,
            ' so it can hold several rows per key; DISTINCT keeps one row per key and display
            ' pair.
            If IsEmpty(Me.RelatedTableName) Then
                sql = "SELECT DISTINCT " & Me.MasterTable.KeyField & ", " & Me.MasterTable.DisplayField & " FROM " & Me.MasterTable.TableName
            Else
                sql = "SELECT " & Me.MasterTable.KeyField & ", " & Me.MasterTable.DisplayField & " FROM " & Me.MasterTable.TableName
            End If

            If Not IsEmpty(Me.MasterTable.Filter) Then
                If Not IsEmpty(sql) Then sql += " WHERE " & Me.MasterTable.Filter & " "
            End If

            If Not IsEmpty(sql) Then
                ' ORDER BY 2 sorts on the second selected column, the display field, followed by
                ' whatever MasterTable.GetOrder returns.
                sql += " ORDER BY 2 " & Me.MasterTable.GetOrder()
                If Me.DatabaseType = eDataBaseTyp.MDB Then
                    r = DataMaster.oMDB.openQuery(sql)
                ElseIf Me.DatabaseType = eDataBaseTyp.SQLServer Then
                    r = DataMaster.oSQL.openQuery(sql, -100)
                Else
                    r = DataMaster.oMySQL.openQuery(sql)
                End If
            End If
        End If

        Return r
    End Function

    ''' <summary>
    ''' Builds the columns if the grid has none, then replaces all rows with one master row per
    ''' record of t.
    ''' </summary>
    Private Sub MkGroupRows(ByRef t As DataTable)
        refreshing = True
        Dim gRowStyle As New DataGridViewCellStyle
        gRowStyle = getGroupRowCellsStyle()
        Dim x As Integer = Me.ColumnCount
        Dim y As Integer = 0

        ' Columns are only built while the grid has none; later loads reuse them, so changing
        ' RelatedDisplayFields, RowNumbering or SetColumnFormat after the first load leaves the
        ' columns as they are.
        If Me.ColumnCount <= 0 Then
            AddImageCol("c1", DataGridViewImageCellLayout.Normal)
            Me.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.Columns(0).Resizable = DataGridViewTriState.[False]
            Me.Columns(0).ReadOnly = True

            Dim i As Integer = 1
            x = 2
            If Not IsEmpty(Me.RelatedDisplayFields) Then
                Dim sFields As String = Me.RelatedDisplayFields
                If Me.RowNumbering Then
                    sFields = "Row," & sFields
                End If
                Dim fields() As String = sFields.Split(",")
                ' UBound gives the last index: "Row,Qty,Price" gives 2, and the loop adds three
                ' text columns after the image column.
                i = UBound(fields)
                x = UBound(fields)

                For i = 0 To i
                    Dim sField As String = fields(i).Trim
                    AddNewCol(sField, ToProper(sField))
                Next

                ' With RowNumbering, column 1 is Row with header "#"; the master display text is
                ' written into that same cell.
                If Me.RowNumbering Then
                    Me.Columns(1).HeaderText = "#"
                End If
            Else
                ' Without display fields i is still 1, so two placeholder columns, Column0 and
                ' Column1, are added.
                For i = 0 To i
                    Dim fld As String = "Column" + i.ToString
                    AddNewCol(fld, ToProper(fld))
                Next


            End If
            ' x counts the image column too: three text columns give 4.
            x = Me.ColumnCount
            ApplyStyleToDetailsRows()
        End If
        'then for every record in column, fill the details accordingly
        Dim iCol As Integer
        ' The grid is emptied first, so Rows(y) is the row just added for record y.
        clickedRow = -1
        ' clickedRow was reset above, so the RowsAdded events raised here run no details query.
        Me.Rows.Clear()
        For y = 0 To t.Rows.Count - 1
            Me.Rows.Add(New DataGridViewRow())
            Me.Rows(y).Cells(0).Value = plus
            Me.Rows(y).Cells(0).Tag = "EXPAND"
            Me.Rows(y).Cells(1).Style = gRowStyle
            Me.Rows(y).Cells(1).Value = t.Rows(y).Item(Me.MasterTable.DisplayField).ToString()
            Me.Rows(y).Cells(1).Tag = t.Rows(y).Item(Me.MasterTable.KeyField).ToString()
            ' Styles cells 1 to x - 1; with x of 2 only cell 1, already styled above, would be
            ' covered.
            If x > 2 Then
                For iCol = 1 To x - 1
                    Me.Rows(y).Cells(iCol).Style = gRowStyle
                Next
            End If

        Next
        refreshing = False
    End Sub

    ''' <summary>
    ''' Applies each SetColumnFormat entry to the column of that name, skipping names with no
    ''' column. Blank header text or format and NotSet alignments leave the column as it is; the
    ''' width is always set (100 by default); a column is hidden when Visible is False but never
    ''' made visible here.
    ''' </summary>
    Private Sub ApplyStyleToDetailsRows()
        If aStyle.Count > 0 Then
            If Me.ColumnCount > 0 Then
                For Each colStyle In aStyle
                    If Me.Columns(colStyle.ColumnName) IsNot Nothing Then
                        With Me.Columns(colStyle.ColumnName)
                            If Not IsEmpty(colStyle.HeaderText) Then .HeaderText = colStyle.HeaderText
                            If Not .HeaderCell.Style.Alignment = colStyle.HeaderAlign Then
                                If Not colStyle.HeaderAlign = DataGridViewContentAlignment.[NotSet] Then
                                    .HeaderCell.Style.Alignment = colStyle.HeaderAlign
                                End If
                            End If
                            If Not .Width = colStyle.ColumnWidth Then .Width = colStyle.ColumnWidth
                            If Not .DefaultCellStyle.Alignment = colStyle.ColumnAlign Then
                                If Not colStyle.ColumnAlign = DataGridViewContentAlignment.[NotSet] Then
                                    .DefaultCellStyle.Alignment = colStyle.ColumnAlign
                                End If
                            End If
                            If Not IsEmpty(colStyle.ColumnFormat) Then .DefaultCellStyle.Format = colStyle.ColumnFormat
                            If Not colStyle.Visible Then .Visible = False
                        End With
                    End If
                Next
            End If
        End If
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Picks the connection for both queries: values other than MDB and SQLServer go to oMySQL, and
    ''' only SQLServer gets the ROW_NUMBER query.
    ''' </summary>
    Private DatabaseType_v As eDataBaseTyp = eDataBaseTyp.[MDB]

    <DefaultValue(GetType(eDataBaseTyp), "MDB")> _
    Public Property DatabaseType() As eDataBaseTyp
        Get
            Return DatabaseType_v
        End Get
        Set(ByVal value As eDataBaseTyp)
            DatabaseType_v = value
        End Set
    End Property


    ''' <summary>
    ''' Does nothing when MasterTable is empty; otherwise reloads all master rows, which drops any
    ''' expanded details.
    ''' </summary>
    Public Sub doLoad()
        If MasterTable.IsEmpty Then
            Exit Sub
        End If
        Dim t As New DataTable
        t = FillOrders()
        MkGroupRows(t)
    End Sub

    ''' <summary>
    ''' Read only when MkGroupRows runs, so changes to the GroupRow properties show after the next
    ''' doLoad.
    ''' </summary>
    Private Function getGroupRowCellsStyle() As DataGridViewCellStyle
        Dim style As New DataGridViewCellStyle
        style.BackColor = GroupRowBackColor
        style.SelectionBackColor = GroupRowHighlightColor
        ' Color.Empty is the default; ForeColor is then left unset and the grid's own fore color
        ' applies.
        If GroupRowForeColor <> Nothing Then
            style.ForeColor = GroupRowForeColor
        End If
        ' Bold and italic combine into one FontStyle; with neither set the font is Regular.
        Dim gRowFontStyle As New FontStyle
        gRowFontStyle = Nothing
        If GroupRowFontBold And GroupRowFontItalic Then
            gRowFontStyle = FontStyle.Bold Or FontStyle.Italic
        ElseIf GroupRowFontBold Then
            gRowFontStyle = FontStyle.Bold
        ElseIf GroupRowFontItalic Then
            gRowFontStyle = FontStyle.Italic
        Else
            gRowFontStyle = FontStyle.Regular
        End If
        style.Font = New Font(Me.Font, gRowFontStyle)
        Return style
    End Function


    ''' <summary>
    ''' Runs the given SQL through oSQL whatever DatabaseType is, after storing the key and display
    ''' fields in MasterTable; exits when sql is blank or both field names are blank.
    ''' </summary>
    Public Sub doLoad(sql As String, cKeyField As String, cDisplayField As String)
        If IsEmpty(sql) Then
            Exit Sub
        End If
        If IsEmpty(cKeyField) And IsEmpty(cDisplayField) Then
            Exit Sub
        End If
        With Me.MasterTable
            .KeyField = cKeyField
            .DisplayField = cDisplayField
        End With

        Dim t As New DataTable

        t = DataMaster.oSQL.openQuery(sql, -100)

        MkGroupRows(t)
    End Sub

    Dim aStyle As New List(Of ColumnInfoManager)
    ''' <summary>
    ''' Entries are only applied when MkGroupRows first builds the columns, so they must be added
    ''' before the first doLoad. A blank header defaults to ToProper of the column name; a blank
    ''' colNm adds nothing.
    ''' </summary>
    Public Sub SetColumnFormat(ByVal colNm As String, ByVal headTxt As String, Optional ByVal colWidth As Integer = 100, Optional ByVal colFormat As String = "", Optional ByVal colAlig As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, Optional ByVal headAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, Optional ByVal bVisible As Boolean = True)
        headTxt = IIf(IsEmpty(headTxt), ToProper(colNm), headTxt)
        If Not IsEmpty(colNm) Then
            Dim t As New ColumnInfoManager

            With t
                .ColumnName = colNm
                .ColumnWidth = colWidth
                .ColumnAlign = colAlig
                .ColumnFormat = colFormat
                .HeaderText = headTxt
                .HeaderAlign = headAlign
                .Visible = bVisible
            End With

            aStyle.Add(t)
        End If
    End Sub

    ''' <summary>
    ''' Parses each row's formatted text as Double, counting rows with no value or text that doesn't
    ''' parse as 0; master and detail rows both count, and an unknown column gives 0.
    ''' </summary>
    Private Function SumOf(column_name As String) As Decimal
        Dim result As Double = 0.00
        If Columns.Contains(column_name) Then
            For Each dr As DataGridViewRow In Rows
                Dim cellValue As Double = 0.00
                Try
                    If dr.Cells(column_name) IsNot Nothing Then
                        If dr.Cells(column_name).Value IsNot Nothing Then
                            cellValue = Double.Parse(dr.Cells(column_name).FormattedValue.ToString())
                        Else
                            cellValue = 0.00
                        End If
                    Else
                        cellValue = 0.00
                    End If
                Catch ex As Exception
                    cellValue = 0.00
                End Try

                result += cellValue
            Next
        End If

        Return CType(result, Decimal)
    End Function

    ''' <summary>
    ''' The setter repaints but does not reload; doLoad has to be called for new rows.
    ''' </summary>
    Private MasterTable_v As New TableInfoManager
    <Description("Parent Table related specifications.")> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public Property MasterTable() As TableInfoManager
        Get
            Return MasterTable_v
        End Get
        Set(ByVal value As TableInfoManager)
            MasterTable_v = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' A blank value also makes FillOrders select DISTINCT master rows.
    ''' </summary>
    Private RelatedTableName_v As String = ""
    <Description("The name of the child table (keep blank when same as MasterTable.TableName).")> _
    <DefaultValue("")> _
    Public Property RelatedTableName() As String
        Get
            Return RelatedTableName_v
        End Get
        Set(ByVal value As String)
            RelatedTableName_v = value
        End Set
    End Property

    Private RelatedKeyField_v As String = ""
    <Description("The KeyField of the child table (keep blank when same as MasterTable.KeyField).")> _
    <DefaultValue("")> _
    Public Property RelatedKeyField() As String
        Get
            Return RelatedKeyField_v
        End Get
        Set(ByVal value As String)
            RelatedKeyField_v = value
        End Set
    End Property

    ''' <summary>
    ''' Inserted into the SQL as written and split on commas to build the columns, so its order
    ''' fixes the column order.
    ''' </summary>
    Private RelatedDisplayFields_v As String = ""
    <Description("Comma separated field list of child table.")> _
    <DefaultValue("")> _
    Public Property RelatedDisplayFields() As String
        Get
            Return RelatedDisplayFields_v
        End Get
        Set(ByVal value As String)
            RelatedDisplayFields_v = value
        End Set
    End Property

    Private RelatedOrder_v As String = ""
    <Description("The ORDER clause of the child table (if required).")> _
    <DefaultValue("")> _
    Public Property RelatedOrder() As String
        Get
            Return RelatedOrder_v
        End Get
        Set(ByVal value As String)
            RelatedOrder_v = value
        End Set
    End Property

    Private RelatedFilter_v As String = ""
    <Description("The filter for the child table (if required).")> _
    <DefaultValue("")> _
    Public Property RelatedFilter() As String
        Get
            Return RelatedFilter_v
        End Get
        Set(ByVal value As String)
            RelatedFilter_v = value
        End Set
    End Property

    ''' <summary>
    ''' Each display field is checked against this list with oLIB.Strings.InList to decide whether
    ''' its detail values are summed into the master row.
    ''' </summary>
    Private RelatedSumFields_v As String = ""
    <Description("Comma separated field list to be shown from the child table as details. Compulsary")> _
    <DefaultValue("")> _
    Public Property RelatedSumFields() As String
        Get
            Return RelatedSumFields_v
        End Get
        Set(ByVal value As String)
            RelatedSumFields_v = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other GroupRow properties, the setter skips unchanged values and nothing is
    ''' restyled until the next load.
    ''' </summary>
    Private GroupRowBackColor_v As Color = SystemColors.ControlLight
    <DefaultValue(GetType(Color), "ControlLight")> _
    Public Property GroupRowBackColor() As Color
        Get
            Return GroupRowBackColor_v
        End Get
        Set(ByVal value As Color)
            If Me.GroupRowBackColor_v = value Then
                Exit Property
            End If
            GroupRowBackColor_v = value
        End Set
    End Property

    Private GroupRowHighlightColor_v As Color = SystemColors.ActiveCaption
    <DefaultValue(GetType(Color), "ActiveCaption")> _
    Public Property GroupRowHighlightColor() As Color
        Get
            Return GroupRowHighlightColor_v
        End Get
        Set(ByVal value As Color)
            If Me.GroupRowHighlightColor_v = value Then
                Exit Property
            End If
            GroupRowHighlightColor_v = value
        End Set
    End Property

    Private GroupRowForeColor_v As Color = Color.Empty
    <DefaultValue(GetType(Color), "Empty")> _
    Public Property GroupRowForeColor() As Color
        Get
            Return GroupRowForeColor_v
        End Get
        Set(ByVal value As Color)
            If Me.GroupRowForeColor_v = value Then
                Exit Property
            End If
            GroupRowForeColor_v = value
        End Set
    End Property

    Private GroupRowBold_v As Boolean = False
    <DefaultValue(False)> _
    Public Property GroupRowFontBold() As Boolean
        Get
            Return GroupRowBold_v
        End Get
        Set(ByVal value As Boolean)
            If Me.GroupRowBold_v = value Then
                Exit Property
            End If
            GroupRowBold_v = value
        End Set
    End Property

    Private GroupRowItalic_v As Boolean = False
    <DefaultValue(False)> _
    Public Property GroupRowFontItalic() As Boolean
        Get
            Return GroupRowItalic_v
        End Get
        Set(ByVal value As Boolean)
            If Me.GroupRowItalic_v = value Then
                Exit Property
            End If
            GroupRowItalic_v = value
        End Set
    End Property

    ''' <summary>
    ''' RowsAdded reads this and AutoFormatDate through their fields as each detail row is filled.
    ''' </summary>
    Private AutoAlignNumber_v As Boolean = True
    <Description("True - Sets right alignment automatically for the numeric details column(s).")> _
    <DefaultValue(True)> _
    Public Property AutoAlignNumber() As Boolean
        Get
            Return AutoAlignNumber_v
        End Get
        Set(ByVal value As Boolean)
            AutoAlignNumber_v = value
        End Set
    End Property

    Private AutoFormatDate_v As Boolean = True
    <Description("True - Sets short date format automatically for the DateTime details column(s).")> _
    <DefaultValue(True)> _
    Public Property AutoFormatDate() As Boolean
        Get
            Return AutoFormatDate_v
        End Get
        Set(ByVal value As Boolean)
            AutoFormatDate_v = value
        End Set
    End Property

    ''' <summary>
    ''' Appends a text column bound by name, not sortable, and keeps the default width unless
    ''' ColWidth is above 0.
    ''' </summary>
    Function AddNewCol(ByVal ColumnName As String, ByVal HeaderText As String, Optional ByVal ColWidth As Integer = 0) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn
        With col
            .DataPropertyName = ColumnName
            .Name = ColumnName
            .HeaderText = HeaderText
            If ColWidth > 0 Then
                .Width = ColWidth
            End If
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        Columns.Add(col)
        Return col
    End Function

    ''' <summary>
    ''' Always inserts at position 0 with width 20, so the image stays in column 0 that the click
    ''' and fill code expect.
    ''' </summary>
    Function AddImageCol(ByVal ColumnName As String, ByVal ImageLayout As DataGridViewImageCellLayout) As DataGridViewImageColumn
        Dim col As New DataGridViewImageColumn
        With col
            .DataPropertyName = ColumnName
            .Name = ColumnName
            .HeaderText = ""
            .ImageLayout = ImageLayout
            .Width = 20
        End With
        Columns.Insert(0, col)
        Return col
    End Function

    ''' <summary>
    ''' These shadowing properties return the base value, ignore assignments and are hidden from the
    ''' property grid, keeping the settings made in the constructor.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property AllowUserToAddRows() As Boolean
        Get
            Return MyBase.AllowUserToAddRows
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AllowUserToDeleteRows() As Boolean
        Get
            Return MyBase.AllowUserToDeleteRows
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AllowUserToOrderColumns() As Boolean
        Get
            Return MyBase.AllowUserToOrderColumns
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property RowHeadersVisible() As Boolean
        Get
            Return MyBase.RowHeadersVisible
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AllowUserToResizeRows() As Boolean
        Get
            Return MyBase.AllowUserToResizeRows
        End Get
        Set(value As Boolean)
        End Set
    End Property


    <Browsable(False)> _
    Public Overloads Property [ReadOnly]() As Boolean
        Get
            Return MyBase.ReadOnly
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property _RayDefaultState() As Boolean
        Get
            Return MyBase._RayDefaultState
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AlternatingRowOn() As Boolean
        Get
            Return MyBase.AlternatingRowOn
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AlternateBackColor() As Color
        Get
            Return MyBase.AlternateBackColor
        End Get
        Set(value As Color)

        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AlternateForeColor() As Color
        Get
            Return MyBase.AlternateForeColor
        End Get
        Set(value As Color)

        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property ColumnHeadersVisible() As Boolean
        Get
            Return MyBase.ColumnHeadersVisible
        End Get
        Set(value As Boolean)
        End Set
    End Property

#End Region

End Class
End Namespace
