' Wraps OleDb access to Access data files in shared helpers. Connection strings are built on the
' ACE provider prefix, or taken from the business master when it is an initiated MDB; the master
' is the default for overloads without a string. openQuery fills a DataTable through GetDataTable,
' which stores adapter, alias, SQL, key field and connection string on the table for the Scripts
' methods to read back. Run executes statements and single values, each on its own short-lived
' connection except Reader. Failures mostly end in Nothing, -1, 0 or False.
Imports System.Data.OleDb
Imports System.Windows.Forms

Namespace HisabSys.DataMaster
''' <summary>
''' Data access to an MS Access (.mdb) file through OleDb, the same calls as oSQL and oMySQL make
''' on their servers: connection strings, queries, readers, and the Run, Scripts and
''' CommaSeparatedList helpers.
''' </summary>
Partial Public NotInheritable Class oMDB

    ''' <summary>
    ''' Prefix of every connection string built by mkConnString and mkAdvConnString.
    ''' </summary>
    Private Const PROVIDER As String = "Provider=Microsoft.ACE.OLEDB.12.0;"

#Region "Connection strings"
    ''' <summary>
    ''' The open company's data file when the business data is an MDB; otherwise empty.
    ''' </summary>
    Friend Shared ReadOnly Property DataConnectionString() As String
        Get
            ' Both conditions must hold; the empty string otherwise lets callers such as GetCount
            ' detect that there is no MDB connection.
            If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB AndAlso BusinessData.Master.IsInitiated Then
                Return BusinessData.Master.ConnString
            Else
                Return ""
            End If
        End Get
    End Property

    Public Shared Function mkConnString(ByVal cDataBaseNm As String, ByVal pwd As String) As String
        ' Example: mkConnString("books.mdb", "pw") gives the provider prefix, then "Data
        ' Source=books.mdb;Persist Security Info=False;Jet OLEDB:Database Password=pw;".
        Return PROVIDER & "Data Source=" & cDataBaseNm & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pwd & ";"
    End Function

    ''' <summary>
    ''' As mkConnString; bLocked opens the file so that no other connection writes meanwhile.
    ''' </summary>
    Public Shared Function mkAdvConnString(ByVal cDataBaseNm As String, ByVal pwd As String, ByVal bLocked As Boolean) As String
        ' The Mode clause follows the trailing semicolon of the base string; Share Deny None
        ' leaves other connections free to read and write.
        Return mkConnString(cDataBaseNm, pwd) & If(bLocked, "Mode=Share Deny Write;", "Mode=Share Deny None;")
    End Function
#End Region

#Region "Connection --OPEN"
    Public Shared Function openQuery(ByVal sql As String, ByVal eConString As eConnString) As DataTable
        Return openQuery(sql, oLIB.GetConnString(eConString))
    End Function
    Public Shared Function openQuery(ByVal sql As String, ByVal connString As String, Optional ByVal ds As DataSet = Nothing) As DataTable
        ' Without a supplied set, each call gets a fresh DataSet; with one, the filled table is
        ' added to the caller's set.
        If ds Is Nothing Then ds = New DataSet
        Try
            ' GetDataTable catches fill errors itself, so this Catch sees only earlier failures,
            ' such as a malformed connection string rejected when the connection is constructed.
            Return GetDataTable(ds, sql, connString)
        Catch ex As Exception
            If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMDB.openQuery()")
            Return Nothing
        End Try
    End Function
    Public Shared Function openQuery(ByVal sql As String) As DataTable
        ' With no MDB business data open, the empty connection string makes the open fail and
        ' Nothing is returned.
        Return openQuery(sql, DataConnectionString)
    End Function

    Public Shared Function Reader(ByVal sql As String, ByVal eConString As eConnString) As OleDbDataReader
        Return Reader(sql, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' The reader keeps its connection open; closing the reader closes it.
    ''' </summary>
    Public Shared Function Reader(ByVal sql As String, ByVal connString As String) As OleDbDataReader
        Dim rData As OleDbDataReader = Nothing
        ' The connection is not disposed here: CommandBehavior.CloseConnection hands it to the
        ' reader, and the caller must close the reader.
        Dim oReadConn As New OleDbConnection(connString)
        Dim oReadCmd As New OleDbCommand(sql, oReadConn)
        Try
            oReadConn.Open()
            rData = oReadCmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMDB.Reader()")
        End Try
        ' Nothing on failure, so callers must test the result before reading.
        Return rData
    End Function

    Public Shared Function RecCountTotal(ByVal tblNm As String, ByVal conString As String) As Integer
        RecCountTotal = 0
        Try
            ' Run.Scalar returns Nothing on its own failures, which CInt turns into 0. Any other
            ' exception is swallowed, so 0 means either an empty table or an error.
            RecCountTotal = CInt(Run.Scalar("SELECT COUNT(1) FROM " & tblNm, conString))
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function GetDataTable(ByRef ds As DataSet, ByVal sql As String, ByVal connString As String) As DataTable
        ' The table name parsed from the SQL becomes the DataTable's name inside the set.
        Dim tableNm As String = CommonAll.GetTableNmFromSql(sql)
        Using oConn As New OleDbConnection(connString)
            Dim dAdapter As New OleDbDataAdapter
            dAdapter.SelectCommand = New OleDbCommand(sql, oConn)
            Try
                oConn.Open()
                dAdapter.Fill(ds, tableNm)
                ' The last table of the set is taken as the one just filled.
                Dim dtBl As DataTable = ds.Tables(ds.Tables.Count - 1)
                oConn.Close()

                'ADD PROPERTIES TO TABLE
                Dim keyFld As String = "" : keyFld = DExtendedProps.GetKeyField(dAdapter)
                ' These properties travel with the table. Scripts.UpdateCommand(oBS) later reads
                ' the key field and table alias back through DExtendedProps, so callers need not
                ' pass them again.
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.myAdapter, dAdapter)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.TableAlias, tableNm)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.mySql, sql)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.KeyField, keyFld)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.ConnString, connString)
                Return dtBl
            Catch ex As Exception
                ' Unlike most helpers here, this message appears whatever z_user holds.
                MessageBox.Show(ex.Message, "oMDB.GetDataTable()")
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' The OleDb schema rowset of the kind asked (Indexes has TABLE_NAME, PRIMARY_KEY ...).
    ''' </summary>
    Public Shared Function GetSchemaTable(ByVal schemaTyp As eSchemaTyp, ByVal connString As String) As DataTable
        Dim schemaGuid As Guid
        Select Case schemaTyp
            Case eSchemaTyp.ForeignKeys : schemaGuid = OleDbSchemaGuid.Foreign_Keys
            ' Both kinds use the Indexes rowset, which has one row per indexed column. Any value
            ' not listed falls to the Tables rowset.
            Case eSchemaTyp.Indexes, eSchemaTyp.IndexColumns : schemaGuid = OleDbSchemaGuid.Indexes
            Case eSchemaTyp.Procedures : schemaGuid = OleDbSchemaGuid.Procedures
            Case eSchemaTyp.ProcedureParameters : schemaGuid = OleDbSchemaGuid.Procedure_Parameters
            Case eSchemaTyp.Columns : schemaGuid = OleDbSchemaGuid.Columns
            Case eSchemaTyp.Views : schemaGuid = OleDbSchemaGuid.Views
            Case eSchemaTyp.ViewColumns : schemaGuid = OleDbSchemaGuid.View_Column_Usage
            Case Else : schemaGuid = OleDbSchemaGuid.Tables
        End Select
        Using oConn As New OleDbConnection(connString)
            Try
                oConn.Open()
                ' Nothing as restrictions returns every row of the rowset.
                Return oConn.GetOleDbSchemaTable(schemaGuid, Nothing)
            Catch ex As Exception
                If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMDB.GetSchemaTable()")
                Return Nothing
            End Try
        End Using
    End Function

    Public Shared Function OpenThisConnection(ByRef oConn1 As OleDbConnection) As Boolean
        Try
            ' An already open connection is left as it is. False with a message, rather than an
            ' exception, reports a failed open.
            If oConn1.State <> ConnectionState.Open Then oConn1.Open()
            Return True
        Catch ex As Exception
            If SystemData.Master.z_user Then MsgBox(ex.Message & vbCr & "Cur State: " & oConn1.State.ToString, MsgBoxStyle.Critical, "oMDB.OpenThisConnection - OleDbConnection")
            Return False
        End Try
    End Function

    Public Shared Function IsTableExist(ByVal tblNm As String, ByVal eConString As eConnString) As Boolean
        Return IsTableExist(tblNm, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Brackets around the name ([system]) are ignored; the test ignores case.
    ''' </summary>
    Public Shared Function IsTableExist(ByVal tblNm As String, ByVal conString As String) As Boolean
        ' Example: " [Ledger] " becomes "LEDGER", which is then compared with the upper-cased
        ' TABLE_NAME of each row.
        Dim cName As String = tblNm.Trim.TrimStart("["c).TrimEnd("]"c).ToUpper
        Dim dt As DataTable = GetSchemaTable(eSchemaTyp.Tables, conString)
        If dt Is Nothing Then Return False
        For Each row As DataRow In dt.Rows
            ' TABLE_TYPE "TABLE" keeps only user tables; views and system tables carry other
            ' types.
            If row("TABLE_TYPE").ToString = "TABLE" AndAlso row("TABLE_NAME").ToString.ToUpper = cName Then Return True
        Next
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Runs statements and single-value queries on an MDB.
    ''' </summary>
    Public NotInheritable Class Run

        Public Shared Function NonQuery(ByVal sql As String, ByVal connString As String) As Integer
            ' -1 marks failure; otherwise ExecuteNonQuery's affected-row count is returned.
            Dim fRetVal As Integer = -1
            Using oConn As New OleDbConnection(connString)
                Dim cmd As New OleDbCommand(sql, oConn)
                Try
                    oConn.Open()
                    fRetVal = cmd.ExecuteNonQuery()
                    oConn.Close()
                Catch ex As Exception
                    ' The failing SQL is copied to the clipboard, and the message is always shown.
                    oLIB.copyToClip(sql)
                    MessageBox.Show(ex.Message & vbCr & "SQL clip avaialable.", "oMDB.runNonQueryCommand()")
                End Try
            End Using
            Return fRetVal
        End Function

        Public Shared Function Scalar(ByVal sql As String, ByVal connString As String) As Object
            Dim retObj As Object = Nothing
            Using oConn As New OleDbConnection(connString)
                Dim cmd As New OleDbCommand(sql, oConn)
                Try
                    ' If the open fails, ExecuteScalar throws on the closed connection and the
                    ' Catch leaves retObj as Nothing. A query with no rows also gives Nothing, and
                    ' a null value gives DBNull.
                    OpenThisConnection(oConn)
                    retObj = cmd.ExecuteScalar()
                    oConn.Close()
                Catch ex As Exception
                    If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMDB.ExecuteScalar()")
                End Try
            End Using
            Return retObj
        End Function

        Public Shared Function GetValue(ByVal sql As String, ByVal connString As String) As Object
            Return Scalar(sql, connString)
        End Function

        Public Shared Function GetCount(ByVal tblNm As String, ByVal fldNm As String, ByVal connString As String, Optional ByVal cWhere As String = "") As Integer
            ' -1 means a blank table or field name, or no usable connection.
            GetCount = -1
            If tblNm.Length > 0 AndAlso fldNm.Length > 0 Then
                Dim selSql As String = "SELECT COUNT(" & fldNm & ") FROM " & tblNm
                ' Example: GetCount("Items", "Code", "", "Qty > 0") runs "SELECT COUNT(Code) FROM
                ' Items WHERE Qty > 0" on DataConnectionString. COUNT of a field skips rows where
                ' it is null.
                If cWhere.Length > 0 Then selSql &= " WHERE " & cWhere
                Dim cConn As String = connString
                If cConn.Length = 0 Then cConn = DataConnectionString
                If cConn.Length > 0 Then GetCount = CInt(Val(GetValue(selSql, cConn)))
            End If
        End Function

        Public Shared Function IsValuePresent(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, ByVal connString As String) As Boolean
            ' Strings pass through oLIB.Strings.ToSave; other values use ToString. For example,
            ' fldVal 5 on field Qty yields the condition "Qty = 5".
            Dim cVal As String = If(TypeOf fldVal Is String, oLIB.Strings.ToSave(CStr(fldVal)), fldVal.ToString)
            Return GetCount(tblNm, fldNm, connString, fldNm & " = " & cVal) > 0
        End Function

        Public Shared Function Reader(ByVal sql As String, ByVal connString As String) As OleDbDataReader
            ' Same ownership rule as the outer Reader: closing the reader closes its connection.
            Return oMDB.Reader(sql, connString)
        End Function

        Public Shared Function InsertCommand(ByVal tblNm As String, ByVal fldList As String, ByVal valueList As String, ByVal connString As String) As Integer
            ' ScriptsAll builds the statement; the result is NonQuery's row count, or -1.
            Return NonQuery(ScriptsAll.InsertCommand(tblNm, fldList, valueList), connString)
        End Function
        Public Shared Function InsertCommand(ByVal sql As String, ByVal connString As String) As Integer
            Return NonQuery(sql, connString)
        End Function

        Public Shared Function UpdateCommand(ByVal tblNm As String, ByVal setSql As String, ByVal cWhere As String, ByVal connString As String) As Integer
            Return NonQuery(ScriptsAll.UpdateCommand(tblNm, setSql, cWhere), connString)
        End Function
        Public Shared Function UpdateCommand(ByVal sql As String, ByVal connString As String) As Integer
            Return NonQuery(sql, connString)
        End Function
        Public Shared Function UpdateCommand(ByVal sql As String) As Integer
            ' Runs on the open company's MDB through DataConnectionString.
            Return NonQuery(sql, DataConnectionString)
        End Function

        Public Shared Function DeleteCommand(ByVal tblNm As String, ByVal cWhere As String, ByVal connString As String) As Integer
            Return NonQuery(ScriptsAll.DeleteCommand(tblNm, cWhere), connString)
        End Function
        Public Shared Function DeleteCommand(ByVal sql As String, ByVal connString As String) As Integer
            Return NonQuery(sql, connString)
        End Function
    End Class

    ''' <summary>
    ''' Builds UPDATE statements for MDB tables from a BindingSource's current row.
    ''' </summary>
    Public NotInheritable Class Scripts

        ''' <summary>
        ''' SET list from row r; WHERE on cKeyFld of r. A blank tblNm takes the DataSource's name.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal r As DataRowView, ByVal cKeyFld As String, ByVal cFldList As String, ByVal bExclude As Boolean, Optional ByVal tblNm As String = "") As String
            ' A missing row yields an empty statement rather than an UPDATE.
            If r Is Nothing Then Return ""
            Dim setSql As String = ScriptsAll.SetValesUsingBS(oBS, r, True, cFldList, bExclude, eDataBaseTyp.MDB)
            Dim cWhere As String = KeyWhere(r.Item(cKeyFld), cKeyFld)
            ' Nothing from KeyWhere means the key value is null, so no statement is built.
            If cWhere Is Nothing Then Return ""
            ' For a DataTable source, ToString gives its table name.
            If tblNm.Length <= 0 Then tblNm = oBS.DataSource.ToString()
            Return ScriptsAll.UpdateCommand(tblNm, setSql, cWhere)
        End Function

        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String) As String
            ' An empty BindingSource has no current row, so the result is "".
            If oBS.Count <= 0 Then Return ""
            Dim setSql As String
            Dim cWhere As String = ""
            ' With a key, the key name is passed on to SetValesUsingBS and a WHERE on the current
            ' row's key is built; without one, cWhere stays "" and ScriptsAll.UpdateCommand gets
            ' no condition.
            If cKeyFld.Length > 0 Then
                setSql = FieldListAll.SetValesUsingBS(oBS, cKeyFld, True, eDataBaseTyp.MDB)
                cWhere = KeyWhere(oBS.Current.Item(cKeyFld), cKeyFld)
                If cWhere Is Nothing Then Return ""
            Else
                setSql = FieldListAll.SetValesUsingBS(oBS, "", False, eDataBaseTyp.MDB)
            End If
            ' The alias stored by GetDataTable is preferred; the DataSource's name is the
            ' fallback.
            Dim tblNm As String = DExtendedProps.GetTableAlias(oBS)
            If tblNm.Length <= 0 Then tblNm = oBS.DataSource.ToString()
            Return ScriptsAll.UpdateCommand(tblNm, setSql, cWhere)
        End Function

        ''' <summary>
        ''' The key field is read from the BindingSource's extended properties.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource) As String
            ' This is the key field that GetDataTable recorded on the table through
            ' DExtendedProps.
            Return UpdateCommand(oBS, DExtendedProps.UsedKeyField(oBS))
        End Function

        ''' <summary>
        ''' "key = value", or Nothing (with a message) when the key holds no value.
        ''' </summary>
        Private Shared Function KeyWhere(ByVal vl As Object, ByVal cKeyFld As String) As String
            ' A blank key name gives an empty condition, not Nothing.
            If cKeyFld.Length = 0 Then Return ""
            If IsDBNull(vl) OrElse vl Is Nothing Then
                MessageBox.Show("Being null value, the supplied KeyField " & cKeyFld & " is ignored.")
                Return Nothing
            End If
            ' Example: key "ID" with value 7 gives "ID =7"; string values pass through ToSave
            ' first.
            If TypeOf vl Is String Then Return cKeyFld & " =" & oLIB.Strings.ToSave(CStr(vl))
            Return cKeyFld & " =" & vl.ToString().Trim()
        End Function
    End Class

    ''' <summary>
    ''' Column information and SET lists of MDB tables.
    ''' </summary>
    Public NotInheritable Class CommaSeparatedList

        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String, ByVal connString As String) As DataColumn
            Using oConn As New OleDbConnection(connString)
                Try
                    ' WHERE 1=0 returns no rows, so FillSchema reads only column types, lengths
                    ' and keys. The result is Nothing when the field is absent or on error.
                    Dim dAdapter As New OleDbDataAdapter("SELECT * FROM " & tbName & " WHERE 1=0", oConn)
                    Dim dt As New DataTable
                    dAdapter.FillSchema(dt, SchemaType.Source)
                    If dt.Columns.Contains(fldNm) Then Return dt.Columns(fldNm)
                Catch ex As Exception
                    If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMDB.CommaSeparatedList.GetColumnInfo()")
                End Try
            End Using
            Return Nothing
        End Function
        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String) As DataColumn
            Return GetColumnInfo(tbName, fldNm, DataConnectionString)
        End Function

        Public Shared Function SetValesUsingBS(ByVal oBS As BindingSource) As String
            ' Delegates to the shared builder; no MDB-specific handling is added.
            Return FieldListAll.SetValesUsingBS(oBS)
        End Function
    End Class

    ''' <summary>
    ''' Picture fields of MDB tables; listed by the Inspections browser (no members are called).
    ''' </summary>
    Public Class Images
    End Class

    ''' <summary>
    ''' Parameter queries on an MDB; listed by the Inspections browser (no members are called).
    ''' </summary>
    Public Class Paramertic
    End Class

    ''' <summary>
    ''' Change detection on MDB tables; listed by the Inspections browser (no members are called).
    ''' </summary>
    Public Class DetectUpdate
    End Class

End Class
End Namespace
