' Extends DataGridView into a grid that loads one table through a SELECT built from the Data
' settings, writes each edited row back to the database and checks cell input against per-column
' rules. FillAll or FillAll_BS bind the result. OnCellBeginEdit paints the row with
' RowEditingColor, and OnRowValidated treats that colour as the mark of an unsaved row: it
' repaints the row and calls Row_Save, which builds a parameterised UPDATE or INSERT and runs it
' over OleDb, SqlClient or ODBC according to DataBaseType. GetConnString is called ahead of each
' connection switch and can also fill in DataBaseType. AddValidation fills a private DataTable
' that OnCellValidating queries by column name, and the Add methods swap a bound column for a
' specialised column type placed by its position in the DataColumns list.
Imports System.Data
Imports System.Data.Common
Imports System.Collections.Generic
Imports System.Design
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports HisabSys
Imports System.Drawing.Design
Imports System.ComponentModel.Design

Namespace HisabSys.Controls
    ''' <summary>
    ''' Grid whose loading, saving and column setup all come from its Data settings; it appears in
    ''' the toolbox and opens with Data selected in the property grid.
    ''' </summary>
    <DefaultProperty("Data"), _
     ToolboxBitmap(GetType(System.Windows.Forms.DataGridView)), _
     ToolboxItem(True), _
     ToolboxItemFilter("System.Windows.Forms"), _
     Description("Provider specific DataGridView control used by Soldalix Systems Pvt.")> _
    Public Class DataGridViewSp
        Inherits DataGridView


        ''' <summary>
        ''' Settings behind the Data property: connection, database type, table, a comma-separated
        ''' column list whose first entry is the key, filter, colours and HideKeyCol. The
        ''' constructor subscribes to its DataOptionsChanged event.
        ''' </summary>
        Private Data_v As New Data
        ''' <summary>
        ''' Holds one row per AddValidation call, with the columns Name, BlankControl, Validation
        ''' and ValidationMessage. OnCellValidating reads them by position 1 to 3.
        ''' </summary>
        Private dtValidation As New System.Data.DataTable("ValidationTable")

        ''' <summary>
        ''' Disposes the validation table only on an explicit dispose, but drops the reference in
        ''' both cases before the base grid releases its own resources.
        ''' </summary>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Me.dtValidation IsNot Nothing Then
                    Me.dtValidation.Dispose()
                End If
            End If
            Me.dtValidation = Nothing
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Typing or F2 starts an edit, which runs OnCellBeginEdit and so marks the row for saving;
        ''' the handler keeps ColDisplay in step with the column list.
        ''' </summary>
        Public Sub New()
            Me.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            AddHandler Me.Data_v.DataOptionsChanged, AddressOf DataOptionsChanged
        End Sub
        ''' <summary>
        ''' Serialised as content, so the designer writes the settings held inside the Data object
        ''' into the form code rather than a reference to it.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property Data() As Data
            Get
                Return Data_v
            End Get
            Set(ByVal value As Data)
                Data_v = value
            End Set
        End Property
        ''' <summary>
        ''' Keeps ColDisplay.DisplayList equal to Data.DataColumns whenever the options report a
        ''' change; the assignment is skipped when the two strings already match.
        ''' </summary>
        Private Sub DataOptionsChanged()
            If Me.ColDisplay.DisplayList = Me.Data.DataColumns Then
            Else
                Me.ColDisplay.DisplayList = Me.Data.DataColumns
            End If
        End Sub
        ''' <summary>
        ''' Add Vaildation to the datagrid
        ''' </summary>
        ''' <param name="ColumnName">Name of the Column to which validation is applied</param>
        ''' <param name="BlankControl">If true a validation is set so that field cannot be left balnk</param>
        ''' <param name="ValidationType">Enumeration of Validation Type, check Enum eValidationStyle</param>
        ''' <param name="ValidationMessage">Validation Message if  validation fails</param>
        ''' <remarks></remarks>
        Public Sub AddValidation(ByVal ColumnName As String, ByVal BlankControl As Boolean, ByVal ValidationType As eValidationStyle, ByVal ValidationMessage As String)
            ' The schema is built on the first rule. Validation is Int16, so the enum is stored as
            ' its number, for example Email as 2.
            If Me.dtValidation.Columns.Count = 0 Then
                Me.dtValidation.Columns.Add("Name", Type.GetType("System.String"))
                Me.dtValidation.Columns.Add("BlankControl", Type.GetType("System.Boolean"))
                Me.dtValidation.Columns.Add("Validation", Type.GetType("System.Int16"))
                Me.dtValidation.Columns.Add("ValidationMessage", Type.GetType("System.String"))
            End If
            ' Rules are appended without looking for an existing row of the same name.
            ' OnCellValidating applies a rule only when exactly one row matches the column, so a
            ' second rule for a column switches its checks off.
            Dim drRow As DataRow
            drRow = Me.dtValidation.NewRow
            drRow.Item(0) = ColumnName
            drRow.Item(1) = BlankControl
            drRow.Item(2) = ValidationType
            drRow.Item(3) = ValidationMessage
            Me.dtValidation.Rows.Add(drRow)
        End Sub
        ''' <summary>
        ''' Returns Data.DataConnection when it is set. When it is empty, both the connection string
        ''' and Data.DataBaseType are taken from oLIB by Data.DataConnType, so DataBaseType should
        ''' be read after this call, as the connection switches in this class do.
        ''' </summary>
        Private Function GetConnString() As String
            Dim sConn As String = Me.Data.DataConnection
            If sConn.Length <= 0 Then
                sConn = oLIB.GetConnString(Me.Data.DataConnType)
                'Finding DataBase Type from given connection String
                Me.Data.DataBaseType = oLIB.GetConnStringDbTyp(Me.Data.DataConnType)
            End If
            Return sConn
        End Function

        ''' <summary>
        ''' Writes one grid row back to Data.DataColumnsTable. The first entry of Data.DataColumns
        ''' is the key: a DBNull key means a new row and gets an INSERT, and any other key gets an
        ''' UPDATE matched on that key. Dates are written as literals from oLIB.Dates, while strings
        ''' and other values travel as parameters in the values list, whose order must match the
        ''' placeholders.
        ''' </summary>
        Private Sub Row_Save(ByVal rowNumber As Integer)
            Dim iPoint As Integer
            Dim iPoint2 As Integer
            Dim iPoint3 As Integer
            Dim sQuery As String
            Dim myVal() As String
            Dim myField() As String
            Dim sDelim As Char = ","c

            ' myVal starts as a copy of the column names used to find cells, and each entry is
            ' then overwritten with that cell's text; myField keeps the names for the SQL.
            myVal = Me.Data.DataColumns.Split(sDelim)
            myField = Me.Data.DataColumns.Split(sDelim)
            iPoint2 = myVal.Length
            ' The raw key is kept in oKey for the WHERE parameter, because myVal(0) is replaced by
            ' text next.
            Dim oKey As Object = Me.Item(myVal(0), rowNumber).Value
            Dim values As New List(Of Object)
            ' A DBNull key becomes the text "Null", which selects the INSERT branch below; the
            ' grid's new row reaches the save this way.
            If Me.Item(myVal(0), rowNumber).Value Is System.DBNull.Value Then
                myVal(0) = "Null"
            Else
                myVal(0) = Me.Item(myVal(0), rowNumber).Value.ToString
            End If
            If myVal(0) <> "Null" Then
                sQuery = " UPDATE " & Me.Data.DataColumnsTable & " SET "
                ' Index 0 is the key, so the SET list starts at the second column. For example,
                ' DataColumns "ID,Name,Qty" on SQL Server gives SET Name=@p0,Qty=@p1 and then
                ' WHERE ID=@p2.
                For iPoint = 1 To iPoint2 - 1
                    Dim oValue As Object = Me.Item(myVal(iPoint), rowNumber).Value
                    If Me.Item(myVal(iPoint), rowNumber).Value Is System.DBNull.Value Then
                        myVal(iPoint) = "Null"
                    Else
                        myVal(iPoint) = Me.Item(myVal(iPoint), rowNumber).Value.ToString
                    End If
                    Dim sMytype As String = ""
                    ' The column's ValueType decides whether the value goes in as a date literal,
                    ' a string parameter or a raw parameter.
                    sMytype = Me.Item(myField(iPoint).ToString.Trim, rowNumber).ValueType.ToString
                    If sMytype.IndexOf("System.DateTime") <> -1 Then
                        ' Access dates go through ToSave with the MDB type, and SQL Server and
                        ' MySQL dates go through ToSaveSql. A DBNull date is written as
                        ' oLIB.Dates.DateNull rather than SQL NULL, and because date literals add
                        ' no parameter, the numbering of the markers stays contiguous.
                        Select Case Me.Data.DataBaseType
                            Case eDataBaseTyp.MDB
                                If myVal(iPoint).IndexOf("Null") <> -1 Then
                                    sQuery &= myField(iPoint) & "=" & oLIB.Dates.ToSave(oLIB.Dates.DateNull, eDataBaseTyp.MDB) & ","
                                Else
                                    sQuery &= myField(iPoint) & "=" & oLIB.Dates.ToSave(Convert.ToDateTime(myVal(iPoint)), eDataBaseTyp.MDB) & ","
                                End If
                            Case eDataBaseTyp.SQLServer, eDataBaseTyp.MySQL
                                If myVal(iPoint).IndexOf("Null") <> -1 Then
                                    sQuery &= myField(iPoint) & "=" & oLIB.Dates.ToSaveSql(oLIB.Dates.DateNull) & ","
                                Else
                                    sQuery &= myField(iPoint) & "=" & oLIB.Dates.ToSaveSql(Convert.ToDateTime(myVal(iPoint))) & ","
                                End If
                        End Select
                    ElseIf sMytype.IndexOf("System.String") <> -1 Then
                        ' The null test is a substring match on the text, so a DBNull string, or
                        ' any string containing "Null", is written as an empty string literal
                        ' instead of a parameter.
                        If myVal(iPoint).IndexOf("Null") <> -1 Then
                            sQuery &= myField(iPoint) & "=" & "''" & ","
                        Else
                            sQuery &= myField(iPoint) & "=" & Me.ParamMarker(values.Count) & ","
                            values.Add(myVal(iPoint))
                        End If
                    Else
                        ' Numbers, booleans and other types pass the cell's original object rather
                        ' than its text, so the provider converts them.
                        sQuery &= myField(iPoint) & "=" & Me.ParamMarker(values.Count) & ","
                        values.Add(oValue)
                    End If
                Next
                ' Drops the trailing comma left by the last SET item.
                iPoint3 = sQuery.Length - 1
                sQuery = sQuery.Substring(0, iPoint3)
                ' The key goes last, so its marker index equals the number of values already
                ' queued.
                sQuery &= " WHERE " & myField(0) & "=" & Me.ParamMarker(values.Count)
                values.Add(oKey)
                ' Appends the filter used by FillAll so the update only touches rows the grid
                ' loaded. If the filter contains "where" in any case, the text found at AtC's
                ' position, taken at the length of "where", is removed together with every other
                ' occurrence of that exact text before the filter is wrapped as AND (...).
                If Me.Data.Filter.Length > 0 Then
                    Dim cFilter As String = Me.Data.Filter
                    If Me.Data.Filter.ToLower.Contains("where") Then
                        Dim fPoint As Integer = oLIB.Strings.AtC("where", Me.Data.Filter.ToLower)
                        Dim cWord As String = cFilter.Substring(fPoint, "where".Length)
                        cFilter = cFilter.Replace(cWord, "")
                    End If
                    sQuery &= " AND (" & cFilter & ") "
                End If
                Dim sConn As String
                'Getting the Connection String
                sConn = Me.GetConnString
                ' Using disposes the connection and command even when ExecuteNonQuery throws; the
                ' exception itself propagates to the caller, here OnRowValidated.
                Select Case Me.Data.DataBaseType
                    Case eDataBaseTyp.MDB
                        Using con2 As New OleDbConnection(sConn)
                            con2.Open()
                            Using altercmd As New OleDbCommand(sQuery, con2)
                                Me.AddSaveParameters(altercmd, values)
                                altercmd.ExecuteNonQuery()
                            End Using
                        End Using
                    Case eDataBaseTyp.SQLServer
                        Using con2 As New SqlClient.SqlConnection(sConn)
                            con2.Open()
                            Using altercmd As New SqlClient.SqlCommand(sQuery, con2)
                                Me.AddSaveParameters(altercmd, values)
                                altercmd.ExecuteNonQuery()
                            End Using
                        End Using
                    Case eDataBaseTyp.MySQL
                        Using con2 As New Odbc.OdbcConnection(sConn)
                            con2.Open()
                            Using altercmd As New Odbc.OdbcCommand(sQuery, con2)
                                Me.AddSaveParameters(altercmd, values)
                                altercmd.ExecuteNonQuery()
                            End Using
                        End Using
                End Select
            Else
                ' On the INSERT path the key column is left out of both lists, so its value comes
                ' from the database. For example, DataColumns "ID,Name,Qty" gives INSERT INTO T (
                ' Name,Qty) VALUES (?,?) on Access.
                sQuery = " INSERT INTO " & Me.Data.DataColumnsTable & " ( "
                Dim sVals As String = ") VALUES ("
                For iPoint = 1 To iPoint2 - 1
                    myVal(iPoint) = myVal(iPoint).Replace(","c, " "c)
                    Dim oValue As Object = Me.Item(myVal(iPoint), rowNumber).Value
                    If Me.Item(myVal(iPoint), rowNumber).Value Is System.DBNull.Value Then
                        myVal(iPoint) = "Null"
                    Else
                        myVal(iPoint) = Me.Item(myVal(iPoint), rowNumber).Value.ToString
                    End If
                    Dim sMytype As String = ""
                    sMytype = Me.Item(myField(iPoint).ToString.Trim, rowNumber).ValueType.ToString
                    ' Date columns add their name to the column list and their literal to sVals in
                    ' step, so the two lists stay aligned by position.
                    If sMytype.IndexOf("System.DateTime") <> -1 Then
                        sQuery &= myField(iPoint) & ","
                        Select Case Me.Data.DataBaseType
                            Case eDataBaseTyp.MDB
                                If myVal(iPoint).IndexOf("Null") <> -1 Then
                                    sVals &= oLIB.Dates.ToSave(oLIB.Dates.DateNull, eDataBaseTyp.MDB) & ","
                                Else
                                    sVals &= oLIB.Dates.ToSave(Convert.ToDateTime(myVal(iPoint)), eDataBaseTyp.MDB) & ","
                                End If
                            Case eDataBaseTyp.SQLServer, eDataBaseTyp.MySQL
                                If myVal(iPoint).IndexOf("Null") <> -1 Then
                                    sVals &= oLIB.Dates.ToSaveSql(oLIB.Dates.DateNull) & ","
                                Else
                                    sVals &= oLIB.Dates.ToSaveSql(Convert.ToDateTime(myVal(iPoint))) & ","
                                End If
                        End Select
                    ElseIf sMytype.IndexOf("System.String") <> -1 Then
                        ' A null string is sent as an empty string parameter, whereas the UPDATE
                        ' path writes an empty literal.
                        If myVal(iPoint).IndexOf("Null") <> -1 Then
                            myVal(iPoint) = ""
                        End If
                        sQuery &= myField(iPoint) & ","
                        sVals &= Me.ParamMarker(values.Count) & ","
                        values.Add(myVal(iPoint))
                    Else
                        sQuery &= myField(iPoint) & ","
                        sVals &= Me.ParamMarker(values.Count) & ","
                        values.Add(oValue)
                    End If
                Next
                ' Both lists end with a comma. Trimming the last character of each and closing the
                ' bracket gives the full statement.
                sVals = sVals.Substring(0, sVals.Length - 1)
                sQuery = sQuery.Substring(0, sQuery.Length - 1)
                sQuery &= sVals & ")"
                Dim sConn As String
                'Getting the Connection String
                sConn = Me.GetConnString
                Select Case Me.Data.DataBaseType
                    Case eDataBaseTyp.MDB
                        Using con2 As New OleDbConnection(sConn)
                            con2.Open()
                            Using altercmd As New OleDbCommand(sQuery, con2)
                                Me.AddSaveParameters(altercmd, values)
                                altercmd.ExecuteNonQuery()
                            End Using
                        End Using
                    Case eDataBaseTyp.SQLServer
                        Using con2 As New SqlClient.SqlConnection(sConn)
                            con2.Open()
                            Using altercmd As New SqlClient.SqlCommand(sQuery, con2)
                                Me.AddSaveParameters(altercmd, values)
                                altercmd.ExecuteNonQuery()
                            End Using
                        End Using
                    Case eDataBaseTyp.MySQL
                        Using con2 As New Odbc.OdbcConnection(sConn)
                            con2.Open()
                            Using altercmd As New Odbc.OdbcCommand(sQuery, con2)
                                Me.AddSaveParameters(altercmd, values)
                                altercmd.ExecuteNonQuery()
                            End Using
                        End Using
                End Select
                ' Reloads the whole grid after an insert so the new row shows what the database
                ' stored, key included; with a key present, later saves of that row take the
                ' UPDATE path.
                FillAll()
            End If
        End Sub
        Private Function ParamMarker(ByVal index As Integer) As String
            If Me.Data.DataBaseType = eDataBaseTyp.SQLServer Then
                Return "@p" & index.ToString
            End If
            Return "?"
        End Function
        Private Sub AddSaveParameters(ByVal cmd As DbCommand, ByVal values As List(Of Object))
            For i As Integer = 0 To values.Count - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i.ToString
                ' Nothing becomes DBNull so the parameter sends SQL NULL.
                p.Value = If(values(i), DBNull.Value)
                cmd.Parameters.Add(p)
            Next
        End Sub
        ''' <summary>
        ''' Reloads the grid and binds a fresh DataTable directly. A filter containing "where" is
        ''' appended as written; otherwise WHERE is added, so Filter "Active=1" on DataColumns
        ''' "ID,Name" gives SELECT ID,Name FROM T WHERE Active=1.
        ''' </summary>
        Public Sub FillAll()
            Dim sSql As String = "SELECT " & Me.Data.DataColumns & " FROM " & Me.Data.DataColumnsTable
            If Me.Data.Filter.Length > 0 Then
                If Me.Data.Filter.ToLower.Contains("where") Then
                    sSql &= " " & Me.Data.Filter
                Else
                    sSql &= " WHERE " & Me.Data.Filter
                End If
            End If
            Dim sConn As String
            'Getting the Connection String
            sConn = Me.GetConnString
            ' For MDB and SQL Server the method opens a connection, fills the table and binds it.
            ' The MySQL case does nothing, so the grid keeps its previous source.
            Select Case Me.Data.DataBaseType
                Case eDataBaseTyp.MDB
                    Using con1 As New OleDbConnection(sConn)
                        con1.Open()
                        Dim da As New OleDbDataAdapter(sSql, con1)
                        Dim dt As New DataTable()
                        da.Fill(dt)
                        Me.DataSource = dt

                        ' The first column is the key that Row_Save matches on, so it is locked in
                        ' both the table and the grid column to keep edits from changing it.
                        dt.Columns(0).ReadOnly = True
                        Me.Columns(0).ReadOnly = True
                        If Me.Data.HideKeyCol Then
                            Me.Columns(0).Visible = False
                        End If
                    End Using

                Case eDataBaseTyp.SQLServer
                    Using con1 As New SqlClient.SqlConnection(sConn)
                        con1.Open()
                        Dim da As New SqlClient.SqlDataAdapter(sSql, con1)
                        Dim dt As New DataTable()
                        da.Fill(dt)
                        Me.DataSource = dt

                        dt.Columns(0).ReadOnly = True
                        Me.Columns(0).ReadOnly = True
                        If Me.Data.HideKeyCol Then
                            Me.Columns(0).Visible = False
                        End If
                    End Using

                Case eDataBaseTyp.MySQL

            End Select
            ' Captions and widths are applied once the new source is bound. Hiding the key is
            ' repeated afterwards, so it also applies when the switch above bound nothing.
            Me.SetColsCaptionsWidth()
            If Me.Data.HideKeyCol Then
                Me.Columns(0).Visible = False
            End If
        End Sub
        ''' <summary>
        ''' Same as FillAll, except that the table is wrapped in a BindingSource. DataSource then
        ''' returns that BindingSource instead of the DataTable, and callers can sort, filter or
        ''' track position through it.
        ''' </summary>
        Public Sub FillAll_BS()
            Dim sSql As String = "SELECT " & Me.Data.DataColumns & " FROM " & Me.Data.DataColumnsTable
            If Me.Data.Filter.Length > 0 Then
                If Me.Data.Filter.ToLower.Contains("where") Then
                    sSql &= " " & Me.Data.Filter
                Else
                    sSql &= " WHERE " & Me.Data.Filter
                End If
            End If
            Dim sConn As String
            'Getting the Connection String
            sConn = Me.GetConnString
            Select Case Me.Data.DataBaseType
                Case eDataBaseTyp.MDB
                    Using con1 As New OleDbConnection(sConn)
                        con1.Open()
                        Dim da As New OleDbDataAdapter(sSql, con1)
                        Dim dt As New DataTable()
                        da.Fill(dt)
                        Dim dIns As New BindingSource
                        dIns.DataSource = dt
                        Me.DataSource = dIns
                        dt.Columns(0).ReadOnly = True
                        Me.Columns(0).ReadOnly = True
                        If Me.Data.HideKeyCol Then
                            Me.Columns(0).Visible = False
                        End If
                    End Using

                Case eDataBaseTyp.SQLServer
                    Using con1 As New SqlClient.SqlConnection(sConn)
                        con1.Open()
                        Dim da As New SqlClient.SqlDataAdapter(sSql, con1)
                        Dim dt As New DataTable()
                        da.Fill(dt)
                        Dim dIns As New BindingSource
                        dIns.DataSource = dt
                        Me.DataSource = dIns

                        dt.Columns(0).ReadOnly = True
                        Me.Columns(0).ReadOnly = True
                        If Me.Data.HideKeyCol Then
                            Me.Columns(0).Visible = False
                        End If
                    End Using

                Case eDataBaseTyp.MySQL

            End Select
            Me.SetColsCaptionsWidth()
            If Me.Data.HideKeyCol Then
                Me.Columns(0).Visible = False
            End If
        End Sub

        ''' <summary>
        ''' For columns whose CellType is exactly DataGridViewImageCell, a DBNull value is shown as
        ''' the WHITE resource image. The base method runs first, so CellFormatting subscribers see
        ''' the original value.
        ''' </summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If Me.Columns(e.ColumnIndex).CellType Is New DataGridViewImageCell().GetType Then
                If Convert.IsDBNull(e.Value) Then
                    e.Value = My.Resources.WHITE
                End If
            End If
        End Sub
        ''' <summary>
        ''' The RowEditingColor paint is the flag OnRowValidated uses to spot an edited row. It is
        ''' set before the base raises CellBeginEdit, so a handler that cancels the edit still
        ''' leaves the row marked.
        ''' </summary>
        Protected Overrides Sub OnCellBeginEdit(ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
            Me.CurrentRow.DefaultCellStyle.BackColor = Me.Data.RowEditingColor
            MyBase.OnCellBeginEdit(e)
        End Sub
        ''' <summary>
        ''' Saves only rows carrying the editing colour: the row is repainted with RowValidatedColor
        ''' and written by Row_Save, and only then is RowValidated raised. Unmarked rows raise no
        ''' RowValidated event.
        ''' </summary>
        Protected Overrides Sub OnRowValidated(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
            If Me.CurrentRow.DefaultCellStyle.BackColor = Me.Data.RowEditingColor Then
                Me.CurrentRow.DefaultCellStyle.BackColor = Me.Data.RowValidatedColor
                ' The colour changes before the save, so if Row_Save throws, the row is no longer
                ' marked and a later validation will not repeat the save.
                Row_Save(e.RowIndex)
                MyBase.OnRowValidated(e)
            End If
        End Sub
        ''' <summary>
        ''' Clears the message set by OnCellValidating once the edit ends.
        ''' </summary>
        Protected Overrides Sub OnCellEndEdit(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
            Me.Rows(e.RowIndex).ErrorText = String.Empty
            MyBase.OnCellEndEdit(e)
        End Sub
        ''' <summary>
        ''' Applies the single rule stored for this column, if any. The blank check and the type
        ''' check run independently, and a failure sets the row's ErrorText and cancels, which keeps
        ''' the cell in edit mode. For example, with a NumericInt rule whose message is "Whole
        ''' number" and input 12a, Int32.TryParse fails, IsNumericInt returns True, ErrorText
        ''' becomes "Whole number" and e.Cancel is set.
        ''' </summary>
        Protected Overrides Sub OnCellValidating(ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)

            Dim iPoint As Integer
            Dim iPositno As Integer
            iPositno = Me.dtValidation.Rows.Count - 1
            If iPositno = -1 Then
            Else
                iPoint = 0
                Dim cancel As Boolean = False
                ' The rule is found by a row filter on the grid column's Name, not its
                ' DataPropertyName or header text.
                Dim dvDt As New DataView(Me.dtValidation, "Name='" & Me.Columns(e.ColumnIndex).Name & "'", Nothing, DataViewRowState.CurrentRows)
                If dvDt.Count = 1 Then
                    If CBool(dvDt.Item(0).Item(1)) = True Then
                        ' FormattedValue holds the text as entered; an empty value fails with the
                        ' fixed text "Empty Text" rather than the rule's message.
                        If String.IsNullOrEmpty(e.FormattedValue.ToString) Then
                            Me.Rows(e.RowIndex).ErrorText = "Empty Text"
                            e.Cancel = True
                        End If
                    End If
                    ' The stored Int16 is compared as text with each enum case. Each Is helper
                    ' returns True when the value fails, and DateRange has no check, so cancel
                    ' stays False for it.
                    If dvDt.Item(0).Item(2).ToString <> "" Then
                        Select Case dvDt.Item(0).Item(2).ToString
                            Case eValidationStyle.NumericInt
                                cancel = IsNumericInt(e.FormattedValue.ToString)
                            Case eValidationStyle.NumericDouble
                                cancel = IsNumericDouble(e.FormattedValue.ToString)
                            Case eValidationStyle.Email
                                cancel = IsEmail(e.FormattedValue.ToString)
                            Case eValidationStyle.Date
                                cancel = IsDate(e.FormattedValue.ToString)
                            Case eValidationStyle.DateRange
                        End Select
                        ' When both checks fail, the rule's message replaces "Empty Text".
                        If cancel = True Then
                            Me.Rows(e.RowIndex).ErrorText = dvDt.Item(0).Item(3).ToString
                            e.Cancel = cancel
                        End If
                    End If
                End If
            End If
            MyBase.OnCellValidating(e)
        End Sub
        ''' <summary>
        ''' Returns True when the text is not a number. NumberStyles.Any with no provider uses the
        ''' current culture, so signs, thousands separators, currency symbols and exponents are
        ''' accepted; under an English culture "1,250.5" passes.
        ''' </summary>
        Private Function IsNumericDouble(ByVal ValueToCheck As Object) As Boolean
            Dim dValue As Double = 0
            Return Not Double.TryParse(ValueToCheck.ToString, Globalization.NumberStyles.Any, Nothing, dValue)
        End Function
        ''' <summary>
        ''' Returns True when the text is not an Int32. NumberStyles.Any also allows a decimal point
        ''' with a zero fraction, so "12.0" passes, while "12.5" and values beyond the Int32 range
        ''' fail.
        ''' </summary>
        Private Function IsNumericInt(ByVal ValueToCheck As Object) As Boolean
            Dim iValue As Int32 = 0
            Return Not Int32.TryParse(ValueToCheck.ToString, Globalization.NumberStyles.Any, Nothing, iValue)
        End Function
        Private Function IsEmail(ByVal ValueToCheck As Object) As Boolean
            Return Not Regex.IsMatch(ValueToCheck.ToString, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
        End Function
        ''' <summary>
        ''' Returns True when the text does not match the pattern: one or two digits, a separator,
        ''' one or two digits, another separator, and a four-digit year starting with 1 or 2. For
        ''' example, 5/12/2020 matches and so passes.
        ''' </summary>
        Private Function IsDate(ByVal ValueToCheck As Object) As Boolean
            Return Not Regex.IsMatch(ValueToCheck.ToString, "^[0-2]?[1-9](/|-|.)[0-3]?[0-9](/|-|.)[1-2][0-9][0-9][0-9]$")
        End Function
        Private Function IsDateRange(ByVal ValueToCheck As Object, ByVal StartRange As Object, ByVal EndRange As Object) As Boolean
            Dim bResult As Boolean = False
            If IsDate(ValueToCheck) Then
                If ValueToCheck >= StartRange AndAlso ValueToCheck <= EndRange Then
                    bResult = True
                End If
            End If
            Return bResult
        End Function

        ''' <summary>
        ''' Points an existing combo-box column at a lookup list. The query selects DisplayColumn as
        ''' LB and ValueMember as VL and appends cWhere verbatim, so cWhere must carry its own
        ''' WHERE. It orders by the display column, descending when bDesc is True; for example,
        ''' Cust, Name, ID and an empty cWhere give SELECT Name as LB,ID as VL from Cust  ORDER BY
        ''' Name ASC.
        ''' </summary>
        Public Overrides Sub FillComboData(ByVal ColumnName As String, ByVal SourceTable As String, ByVal DisplayColumn As String, ByVal ValueMember As String, ByVal cWhere As String, ByVal bDesc As Boolean)
            Dim dlist As DataGridViewColumn = Me.Columns.Item(ColumnName)
            Dim sConn As String
            'Getting the Connection String
            sConn = Me.GetConnString
            Dim sSql As String = "SELECT " & DisplayColumn & " as LB," & ValueMember & " as VL from " & SourceTable & " " & cWhere & " ORDER BY " & DisplayColumn & " " + IIf(bDesc = True, "DESC", "ASC")
            Select Case Me.Data.DataBaseType
                Case eDataBaseTyp.MDB
                    Using conn As New OleDbConnection(sConn)
                        conn.Open()
                        Dim adap = New OleDbDataAdapter(sSql, conn)
                        Dim dt = New DataTable
                        adap.Fill(dt)

                        Dim DgvCol As New System.Windows.Forms.DataGridViewComboBoxColumn
                        ' The new column object is replaced at once by the existing grid column,
                        ' which must already be a DataGridViewComboBoxColumn or the conversion
                        ' fails at run time.
                        DgvCol = Me.Columns.Item(ColumnName)

                        With DgvCol
                            .DataSource = dt
                            .DisplayMember = "LB"
                            .ValueMember = "VL"
                        End With
                    End Using
                Case eDataBaseTyp.SQLServer
                    Using conn As New SqlClient.SqlConnection(sConn)
                        conn.Open()
                        Dim adap = New SqlClient.SqlDataAdapter(sSql, conn)
                        Dim dt = New DataTable
                        adap.Fill(dt)

                        Dim DgvCol As New System.Windows.Forms.DataGridViewComboBoxColumn
                        DgvCol = Me.Columns.Item(ColumnName)

                        With DgvCol
                            .DataSource = dt
                            .DisplayMember = "LB"
                            .ValueMember = "VL"
                        End With
                    End Using
                Case eDataBaseTyp.MySQL

            End Select

            dlist = Nothing
        End Sub
        ''' <summary>
        ''' Works like FillComboData, but the column comes from GetComboBox and the list from
        ''' DataMaster's openQuery. It also sets the column's data property, name and header, and
        ''' returns without change when the column is absent.
        ''' </summary>
        Public Sub SetDataToCombo(ByVal ColumnName As String, ByVal HeaderText As String, ByVal SourceTable As String, ByVal DisplayColumn As String, ByVal ValueMember As String, ByVal cWhere As String, Optional ByVal bDesc As Boolean = False)
            If Me.IsColPresent(ColumnName) = False Then
                Exit Sub
            End If

            Dim dlist As DataGridViewComboBoxColumn = Me.GetComboBox(ColumnName)
            ' dlist is already typed as a combo column, so this test is False only when
            ' GetComboBox returned Nothing.
            If TypeOf dlist Is DataGridViewComboBoxColumn Then
                ' The connection string is not used here, but the call can fill in
                ' Data.DataBaseType, which the switch below reads.
                Dim cConn As String
                'Getting the Connection String
                cConn = Me.GetConnString
                Dim sSql As String = "SELECT " & DisplayColumn & " as LB," & ValueMember & " as VL from " & SourceTable & " " & cWhere & " ORDER BY " & DisplayColumn & " " + IIf(bDesc = True, "DESC", "ASC")
                With dlist
                    Select Case Me.Data.DataBaseType
                        Case eDataBaseTyp.MDB
                            .DataSource = DataMaster.oMDB.openQuery(sSql)
                        Case eDataBaseTyp.SQLServer
                            .DataSource = DataMaster.oSQL.openQuery(sSql, -100)
                        Case eDataBaseTyp.MySQL

                    End Select
                    .DisplayMember = "LB"
                    .ValueMember = "VL"
                    .DataPropertyName = ColumnName
                    .Name = ColumnName
                    .HeaderText = HeaderText
                End With

            End If
        End Sub
        ''' <summary>
        ''' Replaces any column of this name with a new combo-box column bound to ColumnName and
        ''' filled from the lookup query. It then moves the column to ColumnName's slot in
        ''' Data.DataColumns and gives it that slot's width. In the MySQL case the column is
        ''' returned unfilled and is not added to the grid.
        ''' </summary>
        Public Overloads Function AddCombo(ByVal ColumnName As String, ByVal HeaderText As String, ByVal SourceTable As String, ByVal DisplayColumn As String, ByVal ValueMember As String, ByVal cWhere As String, ByVal bDesc As Boolean) As DataGridViewComboBoxColumn
            If Me.IsColPresent(ColumnName) Then
                Me.Columns.Remove(ColumnName)
            End If

            Dim cConn As String
            'Getting the Connection String
            cConn = Me.GetConnString
            Dim sSql As String = "SELECT " & DisplayColumn & " as LB," & ValueMember & " as VL from " & SourceTable & " " & cWhere & " ORDER BY " & DisplayColumn & " " + IIf(bDesc = True, "DESC", "ASC")

            Dim dlist As New DataGridViewComboBoxColumn
            Select Case Me.Data.DataBaseType
                Case eDataBaseTyp.MDB
                    Using conn As New OleDbConnection(cConn)
                        conn.Open()
                        Dim da = New OleDbDataAdapter(sSql, conn)
                        Dim dt = New DataTable
                        da.Fill(dt)

                        With dlist
                            .DataSource = dt
                            .DisplayMember = "LB"
                            .ValueMember = "VL"
                            .DataPropertyName = ColumnName
                            .Name = ColumnName
                            .HeaderText = HeaderText
                        End With
                        ' Columns.Add appends, so the new column sits at the last grid index,
                        ' which the code below takes to be the number of DataColumns entries minus
                        ' one.
                        Me.Columns.Add(dlist)

                        Dim splitchar As Char = ","
                        Dim a() As String = Me.Data.DataColumns.Split(splitchar)
                        Dim index As Integer
                        Dim position As Integer
                        position = a.Length - 1
                        ' Finds the first entry that contains ColumnName as a substring; if none
                        ' matches up to the second-to-last entry, the loop ends with index equal
                        ' to position. For example, with DataColumns "ID,CustID,Amount" and
                        ' ColumnName CustID, position is 2 and the match is at 1, so column 2 is
                        ' shown second and takes the second WidthList width.
                        For index = 0 To position - 1
                            If a(index).IndexOf(ColumnName) <> -1 Then
                                Exit For
                            End If
                        Next

                        ' DisplayIndex changes only the visual order; the column's index in
                        ' Columns stays the last one.
                        Me.Columns(position).DisplayIndex = index
                        Me.ResetColWidthByAdd(position, index)
                    End Using
                Case eDataBaseTyp.SQLServer
                    Using conn As New SqlClient.SqlConnection(cConn)
                        conn.Open()
                        Dim da = New SqlClient.SqlDataAdapter(sSql, conn)
                        Dim dt = New DataTable
                        da.Fill(dt)

                        With dlist
                            .DataSource = dt
                            .DisplayMember = "LB"
                            .ValueMember = "VL"
                            .DataPropertyName = ColumnName
                            .Name = ColumnName
                            .HeaderText = HeaderText
                        End With
                        Me.Columns.Add(dlist)

                        Dim splitchar As Char = ","
                        Dim a() As String = Me.Data.DataColumns.Split(splitchar)
                        Dim index As Integer
                        Dim position As Integer
                        position = a.Length - 1
                        For index = 0 To position - 1
                            If a(index).IndexOf(ColumnName) <> -1 Then
                                Exit For
                            End If
                        Next

                        Me.Columns(position).DisplayIndex = index
                        Me.ResetColWidthByAdd(position, index)
                    End Using
                Case eDataBaseTyp.MySQL

            End Select

            Return dlist
        End Function
        Public Overloads Function AddCombo(ByVal ColumnName As String, ByVal HeaderText As String, ByVal SourceTable As String, ByVal DisplayColumn As String, ByVal ValueMember As String, ByVal cWhere As String) As DataGridViewComboBoxColumn
            Return AddCombo(ColumnName, HeaderText, SourceTable, DisplayColumn, ValueMember, cWhere, False)
        End Function
        ''' <summary>
        ''' Sets the width of grid column colPosition from entry positionInArray of
        ''' ColDisplay.WidthList, a comma-separated list parallel to DataColumns. Val reads the
        ''' entry's leading number, so text gives 0, and a negative width leaves the column
        ''' unchanged. Any exception, such as a missing entry, is swallowed so column setup
        ''' continues; for example, "60,150,-1" gives 150 for entry 1 and no change for entry 2.
        ''' </summary>
        Private Sub ResetColWidthByAdd(ByVal colPosition As Integer, ByVal positionInArray As Integer)
            Dim index As Integer = colPosition
            Dim i As Integer = positionInArray
            If Me.ColDisplay.WidthList.Length > 0 Then

                Dim colWidth As Integer = 0
                Dim B() As String = Me.ColDisplay.WidthList.Split(","c)
                Try
                    colWidth = Val(B(i).ToString)

                    If colWidth < 0 Then
                    Else
                        Me.Columns.Item(index).Width = colWidth
                    End If
                Catch ex As Exception

                End Try
            End If
        End Sub

        ''' <summary>
        ''' Replaces the column with a date picker column that allows empty values, with defaDtBy
        ''' choosing how its default date is set. It is placed and sized by the same DataColumns
        ''' lookup as AddCombo.
        ''' </summary>
        Public Function AddNullDtPicker(ByVal ColumnName As String, ByVal HeaderText As String, Optional ByVal defaDtBy As eDefaDateValueBy = eDefaDateValueBy.Default) As NullDtPickerColumn
            If Me.IsColPresent(ColumnName) Then
                Me.Columns.Remove(ColumnName)
            End If
            Dim btn As New NullDtPickerColumn()
            With btn
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
                .DefaultValueBy = defaDtBy
            End With
            Me.Columns.Add(btn)

            Dim splitchar As Char = ","c
            Dim a() As String = Me.Data.DataColumns.Split(splitchar)
            Dim index As Integer
            Dim position As Integer
            position = a.Length - 1
            For index = 0 To position - 1
                If a(index).IndexOf(ColumnName) <> -1 Then
                    Exit For
                End If
            Next

            Me.Columns(position).DisplayIndex = index
            Me.ResetColWidthByAdd(position, index)
            Return btn
        End Function
        ''' <summary>
        ''' With a fixed default date, DefaultValueBy is Any and DefaultValue keeps only the date
        ''' part.
        ''' </summary>
        Public Function AddNullDtPicker(ByVal ColumnName As String, ByVal HeaderText As String, ByVal defaDt As Date) As NullDtPickerColumn
            If Me.IsColPresent(ColumnName) Then
                Me.Columns.Remove(ColumnName)
            End If
            Dim btn As New NullDtPickerColumn()
            With btn
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
                .DefaultValueBy = eDefaDateValueBy.Any
                ' defaDt is turned into text under the current culture before IsDate tests it, so
                ' which branch runs depends on that text against IsDate's pattern.
                If Me.IsDate(defaDt) = True Then
                    .DefaultValue = defaDt.Date
                Else
                    .DefaultValue = Date.Now.Date
                End If
            End With
            Me.Columns.Add(btn)

            Dim splitchar As Char = ","c
            Dim a() As String = Me.Data.DataColumns.Split(splitchar)
            Dim index As Integer
            Dim position As Integer
            position = a.Length - 1
            For index = 0 To position - 1
                If a(index).IndexOf(ColumnName) <> -1 Then
                    Exit For
                End If
            Next

            Me.Columns(position).DisplayIndex = index
            Me.ResetColWidthByAdd(position, index)
            Return btn
        End Function
        ''' <summary>
        ''' Replaces the column with a month-and-year picker that shows month names when bShowMonth
        ''' is True, then places and sizes it like the other Add methods.
        ''' </summary>
        Public Overrides Function AddMinthYrPicker(ByVal ColumnName As String, ByVal HeaderText As String, Optional ByVal bShowMonth As Boolean = False) As MonthYrColumn
            If Me.IsColPresent(ColumnName) Then
                Me.Columns.Remove(ColumnName)
            End If
            Dim btn As New MonthYrColumn()
            With btn
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
                .ShowMonthName = bShowMonth
            End With
            Me.Columns.Add(btn)

            Dim splitchar As Char = ","c
            Dim a() As String = Me.Data.DataColumns.Split(splitchar)
            Dim index As Integer
            Dim position As Integer
            position = a.Length - 1
            For index = 0 To position - 1
                If a(index).IndexOf(ColumnName) <> -1 Then
                    Exit For
                End If
            Next

            Me.Columns(position).DisplayIndex = index
            Me.ResetColWidthByAdd(position, index)
            Return btn
        End Function
        ''' <summary>
        ''' Replaces the column with a NumBoxColumn bound to the same field, placed and sized like
        ''' the other Add methods.
        ''' </summary>
        Public Function AddNumBox(ByVal ColumnName As String, ByVal HeaderText As String) As NumBoxColumn
            If Me.IsColPresent(ColumnName) Then
                Me.Columns.Remove(ColumnName)
            End If
            Dim btn As New NumBoxColumn
            With btn
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
            End With
            Me.Columns.Add(btn)

            Dim splitchar As Char = ","c
            Dim a() As String = Me.Data.DataColumns.Split(splitchar)
            Dim index As Integer
            Dim position As Integer
            position = a.Length - 1
            For index = 0 To position - 1
                If a(index).IndexOf(ColumnName) <> -1 Then
                    Exit For
                End If
            Next

            Me.Columns(position).DisplayIndex = index
            Me.ResetColWidthByAdd(position, index)
            Return btn
        End Function
        ''' <summary>
        ''' Turns the named column into a check-box column bound to the same field, placed and sized
        ''' like the others.
        ''' </summary>
        Public Function AddCheckBox(ByVal ColumnName As String, ByVal HeaderText As String) As DataGridViewCheckBoxColumn
            ' Unlike the other Add methods, there is no IsColPresent test here, so the column must
            ' exist: DataGridViewColumnCollection.Remove throws ArgumentException for an unknown
            ' name.
            Me.Columns.Remove(ColumnName)
            Dim btn As New DataGridViewCheckBoxColumn()
            With btn
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
            End With
            Me.Columns.Add(btn)

            Dim splitchar As Char = ","c
            Dim a() As String = Me.Data.DataColumns.Split(splitchar)
            Dim index As Integer
            Dim position As Integer
            position = a.Length - 1
            For index = 0 To position - 1
                If a(index).IndexOf(ColumnName) <> -1 Then
                    Exit For
                End If
            Next

            Me.Columns(position).DisplayIndex = index
            Me.ResetColWidthByAdd(position, index)
            Return btn
        End Function
        ''' <summary>
        ''' Rule types for AddValidation, stored as Int16 in the validation table. DateRange has no
        ''' check in OnCellValidating.
        ''' </summary>
        Public Enum eValidationStyle
            NumericInt = 0
            NumericDouble = 1
            Email = 2
            [Date] = 3
            DateRange = 4
        End Enum

    End Class
End Namespace
