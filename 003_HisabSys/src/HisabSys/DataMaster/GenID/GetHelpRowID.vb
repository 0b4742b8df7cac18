' Hands out new record IDs by keeping a counter or last-used value in a helper table, for Access
' (OleDb), SQL Server and MySQL (ODBC) back ends. The integer path bumps a numeric field with an
' UPDATE and reads it back, and IntSure repeats that until the value is positive or stops rising.
' The character path takes a candidate string, either from the caller or from
' GetMax.CharsNewPaded, and checks that it is not already in a target table and field. It then
' writes the candidate into the helper table, by INSERT when that table is empty and by UPDATE
' otherwise. The public overloads only pick a database type and connection string before calling
' IntBase or CharsBase, and failures inside the command Try blocks come back as -1 or an empty
' string.
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient

Namespace HisabSys.DataMaster.GenID
''' <summary>
''' All members shown are Shared and keep no fields, so each call opens and disposes its own
''' connection and nothing carries over between calls.
''' </summary>
Public NotInheritable Class GetHelpRowID

#Region "Purely Int() : UnSure()..."
    ''' <summary>
    ''' With bLocked True the stored value is incremented first and then read back. For example, a
    ''' stored 41 becomes 42 and 42 is returned. With bLocked False nothing is written: 41 is read
    ''' and 42 is returned, so two such calls can return the same number. Table and field names are
    ''' concatenated straight into the SQL text, so they must be valid identifiers for the chosen
    ''' engine.
    ''' </summary>
    Private Shared Function IntBase(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, _
    ByVal bLocked As Boolean, ByVal connString As String) As Integer
        IntBase = -1
        Select Case dataBaseTyp
            Case eDataBaseTyp.MDB
                ' An empty connection string falls back to the module default, and the Access
                ' string is rebuilt through mkAdvConnString so that bLocked can shape how the file
                ' is opened.
                If connString.Length <= 0 Then connString = oMDB.DataConnectionString
                Dim dataSource As String = CommonAll.GetMdbDatasourceNmFromConnString(connString)
                Dim dataPassword As String = CommonAll.GetMdbDatabasePwdFromConnString(connString)
                connString = oMDB.mkAdvConnString(dataSource, dataPassword, bLocked)
                Using oleDBConn As New OleDbConnection(connString)
                    Dim str As String : str = ""
                    ' With bLocked False the command text stays empty here, but it is replaced by
                    ' the SELECT before anything executes.
                    If bLocked = True Then str = "UPDATE " & tblNm & " SET " & fldNm & " = " & fldNm & " + 1"
                    Dim oleCmd As New OleDbCommand(str, oleDBConn)
                    Try
                        With oleCmd.Connection
                            .Open()
                            ' The affected-row count lands in IntBase first and the read below
                            ' overwrites it; if that read throws, the Catch below sets IntBase
                            ' back to -1.
                            If bLocked = True Then IntBase = oleCmd.ExecuteNonQuery() 'assuming we only update 1 record with the 1 ID row (CARY RECORD)
                            ' There is no ORDER BY, so with more than one row in tblNm the value
                            ' read comes from whichever row the engine returns first.
                            oleCmd.CommandText = "SELECT TOP 1 " & fldNm & " FROM " & tblNm
                            ' An empty table makes ExecuteScalar return Nothing, which CInt turns
                            ' into 0. A NULL field value makes CInt throw, which lands in the
                            ' Catch and gives -1.
                            IntBase = CInt(oleCmd.ExecuteScalar()) 'assuming we only retrieve 1 active record value
                            If Not bLocked Then IntBase += 1 'IntBase = maxID + 1
                            .Close()
                        End With
                    Catch excp As Exception
                        ' The return value of -1 is the only failure signal that callers get.
                        IntBase = -1
                        ' The exception text is shown only when z_user is set; otherwise the
                        ' failure is silent apart from the -1.
                        If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbNewLine & excp.Message, "GenID.GetUpdatedID.Int()")
                    End Try
                End Using
            ' These are the same steps as the Access branch, except that the connection string is
            ' used as given and is not rebuilt with bLocked.
            Case eDataBaseTyp.SQLServer
                If connString.Length <= 0 Then connString = oSQL.DataConnectionString
                Using sqlConn As New SqlConnection(connString)
                    Dim str As String : str = ""
                    If bLocked = True Then str = "UPDATE " & tblNm & " SET " & fldNm & " = " & fldNm & " + 1"
                    Dim ssCmd As New SqlCommand(str, sqlConn)
                    Try
                        With ssCmd.Connection
                            .Open()
                            If bLocked = True Then IntBase = ssCmd.ExecuteNonQuery() 'assuming we only update 1 record with the 1 ID row (CARY RECORD)
                            ssCmd.CommandText = "SELECT TOP 1 " & fldNm & " FROM " & tblNm
                            IntBase = CInt(ssCmd.ExecuteScalar()) 'assuming we only retrieve 1 active record value
                            If Not bLocked Then IntBase += 1 'IntBase = maxID + 1
                            .Close()
                        End With
                    Catch excp As Exception
                        IntBase = -1
                        If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbNewLine & excp.Message, "GenID.GetUpdatedID.Int()")
                    End Try
                End Using
            ' The connection comes from oMySQL.getNewConnection, and the read uses LIMIT 1 because
            ' MySQL has no TOP syntax.
            Case eDataBaseTyp.MySQL
                If connString.Length <= 0 Then connString = oMySQL.DataConnectionString
                Using odbcConn As OdbcConnection = oMySQL.getNewConnection(connString)
                    Dim str As String : str = ""
                    If bLocked = True Then str = "UPDATE " & tblNm & " SET " & fldNm & " = " & fldNm & " + 1"
                    Dim odbcCmd As New OdbcCommand(str, odbcConn)
                    Try
                        With odbcCmd.Connection
                            .Open()
                            If bLocked = True Then IntBase = odbcCmd.ExecuteNonQuery() 'assuming we only update 1 record with the 1 ID row (CARY RECORD)
                            odbcCmd.CommandText = "SELECT " & fldNm & " FROM " & tblNm & " LIMIT 1"
                            IntBase = CInt(odbcCmd.ExecuteScalar()) 'assuming we only retrieve 1 active record value
                            If Not bLocked Then IntBase += 1 'IntBase = maxID + 1
                            .Close()
                        End With
                    Catch excp As Exception
                        IntBase = -1
                        If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbNewLine & excp.Message, "GenID.GetUpdatedID.Int()")
                    End Try
                End Using
        End Select
    End Function
    ''' <summary>
    ''' Every Int overload passes bLocked True, so each call advances the stored counter even if the
    ''' caller never uses the number.
    ''' </summary>
    Public Overloads Shared Function Int(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, _
    ByVal connString As String) As Integer
        Return IntBase(dataBaseTyp, tblNm, fldNm, True, connString)
    End Function
    Public Overloads Shared Function Int(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, _
    ByVal eConString As eConnString) As Integer
        Return IntBase(dataBaseTyp, tblNm, fldNm, True, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' This overload takes its database type and the BussinessOrData connection string from the
    ''' business-data settings.
    ''' </summary>
    Public Overloads Shared Function Int(ByVal tblNm As String, ByVal fldNm As String) As Integer
        Return IntBase(HisabSys.BusinessData.Master.DataBaseType, tblNm, fldNm, True, oLIB.GetConnString(eConnString.BussinessOrData))
    End Function

    ''' <summary>
    ''' Keeps calling IntBase until it returns a number above zero, or until a pass returns no
    ''' more than the pass before it.
    ''' </summary>
    Public Overloads Shared Function IntSure(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, _
    ByVal connString As String) As Integer
        ' The starting value of -1 guarantees at least one pass through the loop.
        IntSure = -1
        ' Integer.MinValue lets any first result count as progress.
        Dim lastTry As Integer = Integer.MinValue
        While Not IntSure > 0
            IntSure = IntBase(dataBaseTyp, tblNm, fldNm, True, connString)
            ' The loop stops when a pass fails to rise above the one before it. For example, an
            ' empty table gives 0 and then 0 again, so the result is 0. Repeated failures give -1
            ' and then -1, so the result is -1. A stored -2 climbs through -1, 0 and 1, and the
            ' result is 1.
            If IntSure <= lastTry Then Exit While
            lastTry = IntSure
        End While
    End Function
    Public Overloads Shared Function IntSure(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, _
    ByVal eConString As eConnString) As Integer
        Return IntSure(dataBaseTyp, tblNm, fldNm, oLIB.GetConnString(eConString))
    End Function
    Public Overloads Shared Function IntSure(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String) As Integer
        ' The empty string makes IntBase fall back to the module's default connection string for
        ' that database type.
        Return IntSure(dataBaseTyp, tblNm, fldNm, "")
    End Function
    Public Overloads Shared Function IntSure(ByVal tblNm As String, ByVal fldNm As String) As Integer
        Return IntSure(HisabSys.BusinessData.Master.DataBaseType, tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData))
    End Function
#End Region

    'TrgtTbl & TrgtFld --> if we want ID filed to point to some field somewhere, ensure consistancy
    Private Shared Function CharsBase(ByVal dataBaseTyp As eDataBaseTyp, ByVal newID As String, ByVal tblNm As String, _
    ByVal fldNm As String, ByVal trgtTbl As String, ByVal trgtFld As String, ByVal connString As String) As String
        ' An empty result means either that newID already exists in trgtTbl.trgtFld or that the
        ' write failed. Otherwise newID itself is returned after being stored in tblNm.fldNm.
        CharsBase = ""
        Select Case dataBaseTyp
            Case eDataBaseTyp.MDB
                If connString.Length <= 0 Then connString = oMDB.DataConnectionString
                Using oleDBConn As New OleDbConnection(connString)
                    Dim str As String : str = ""
                    Dim isPresnt As Boolean : isPresnt = False
                    ' This presence check and the record count run outside the Try, so their
                    ' exceptions reach the caller instead of turning into an empty result.
                    isPresnt = oMDB.Run.IsValuePresent(trgtTbl, trgtFld, newID, connString)
                    If Not isPresnt Then
                        If oMDB.RecCountTotal(tblNm, connString) = 0 Then
                            ' An empty helper table gets a fresh row, because an UPDATE would
                            ' affect nothing.
                            str = ScriptsAll.InsertCommand(tblNm, fldNm, oLIB.Strings.ToSave(newID))
                        Else
                            ' The UPDATE has no WHERE clause, so every row in tblNm is overwritten
                            ' with newID.
                            str = "UPDATE " & tblNm & " SET " & fldNm & " = " & oLIB.Strings.ToSave(newID)
                        End If
                    End If
                    ' When newID is already present, the command text stays empty and is never
                    ' executed. The connection still opens and closes, and the function returns an
                    ' empty string.
                    Dim oleCmd As New OleDbCommand(str, oleDBConn)
                    Try
                        With oleCmd.Connection
                            .Open()
                            If Not isPresnt Then
                                ' ExecuteNonQuery returns 0 or more for an INSERT or UPDATE that
                                ' completes, so newID is returned even when no rows changed.
                                If oleCmd.ExecuteNonQuery() > -1 Then CharsBase = newID 'assuming we only update 1 record with the 1 ID row (CARY RECORD)
                            End If
                            .Close()
                        End With
                    Catch excp As Exception
                        If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbNewLine & excp.Message, "GenID.GetHelpRowID.CharsBase()")
                    End Try
                End Using
            ' This branch repeats the Access logic through the SQL Server helpers, and an empty
            ' connection string falls back to oSQL's default.
            Case eDataBaseTyp.SQLServer
                If connString.Length <= 0 Then connString = oSQL.DataConnectionString
                Using sqlConn As New SqlConnection(connString)
                    Dim str As String : str = ""
                    Dim isPresnt As Boolean : isPresnt = False
                    isPresnt = oSQL.Run.IsValuePresent(trgtTbl, trgtFld, newID, connString)
                    If Not isPresnt Then
                        If oSQL.RecCountTotal(tblNm, connString) = 0 Then
                            str = ScriptsAll.InsertCommand(tblNm, fldNm, oLIB.Strings.ToSave(newID))
                        Else
                            str = "UPDATE " & tblNm & " SET " & fldNm & " = " & oLIB.Strings.ToSave(newID)
                        End If
                    End If
                    Dim ssCmd As New SqlCommand(str, sqlConn)
                    Try
                        With ssCmd.Connection
                            .Open()
                            If Not isPresnt Then
                                If ssCmd.ExecuteNonQuery() > -1 Then CharsBase = newID 'assuming we only update 1 record with the 1 ID row (CARY RECORD)
                            End If
                            .Close()
                        End With
                    Catch excp As Exception
                        If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbNewLine & excp.Message, "GenID.GetHelpRowID.CharsBase()")
                    End Try
                End Using
            ' This branch repeats the same logic through the MySQL helpers and an ODBC connection
            ' from getNewConnection.
            Case eDataBaseTyp.MySQL
                If connString.Length <= 0 Then connString = oMySQL.DataConnectionString
                Using odbcConn As OdbcConnection = oMySQL.getNewConnection(connString)
                    Dim str As String : str = ""
                    Dim isPresnt As Boolean : isPresnt = False
                    isPresnt = oMySQL.Run.IsValuePresent(trgtTbl, trgtFld, newID, connString)
                    If Not isPresnt Then
                        If oMySQL.RecCountTotal(tblNm, connString) = 0 Then
                            str = ScriptsAll.InsertCommand(tblNm, fldNm, oLIB.Strings.ToSave(newID))
                        Else
                            str = "UPDATE " & tblNm & " SET " & fldNm & " = " & oLIB.Strings.ToSave(newID)
                        End If
                    End If
                    Dim odbcCmd As New OdbcCommand(str, odbcConn)
                    Try
                        With odbcCmd.Connection
                            .Open()
                            If Not isPresnt Then
                                If odbcCmd.ExecuteNonQuery() > -1 Then CharsBase = newID 'assuming we only update 1 record with the 1 ID row (CARY RECORD)
                            End If
                            .Close()
                        End With
                    Catch excp As Exception
                        If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbNewLine & excp.Message, "GenID.GetUpdatedID.CharsBase()")
                    End Try
                End Using
        End Select
    End Function

    ''' <summary>
    ''' The caller supplies the candidate ID, and this overload passes it straight through to
    ''' CharsBase.
    ''' </summary>
    Public Overloads Shared Function Chars(ByVal dataBaseTyp As eDataBaseTyp, ByVal newID As String, ByVal tblNm As String, _
    ByVal fldNm As String, ByVal trgtTbl As String, ByVal trgtFld As String, ByVal connString As String) As String
        'Get Char ID based on text nat Number
        Return CharsBase(dataBaseTyp, newID, tblNm, fldNm, trgtTbl, trgtFld, connString)
    End Function
    Public Overloads Shared Function Chars(ByVal dataBaseTyp As eDataBaseTyp, ByVal newID As String, ByVal tblNm As String, _
    ByVal fldNm As String, ByVal trgtTbl As String, ByVal trgtFld As String, ByVal eConString As eConnString) As String
        'Get ID based on Logic by oglob_function
        Return CharsBase(dataBaseTyp, newID, tblNm, fldNm, trgtTbl, trgtFld, oLIB.GetConnString(eConString))
    End Function
    Public Overloads Shared Function Chars(ByVal newID As String, ByVal tblNm As String, ByVal fldNm As String, _
    ByVal trgtTbl As String, ByVal trgtFld As String) As String
        'Get ID based on Logic by oglob_function
        Return CharsBase(HisabSys.BusinessData.Master.DataBaseType, newID, tblNm, fldNm, trgtTbl, trgtFld, oLIB.GetConnString(eConnString.BussinessOrData))
    End Function
    ''' <summary>
    ''' The candidate comes from GetMax.CharsNewPaded, which reads trgtTbl.trgtFld using cPreFix and
    ''' increment. CharsBase then rejects it if that same target already holds it. An empty
    ''' connString is passed to GetMax unchanged, while CharsBase replaces it with the module
    ''' default.
    ''' </summary>
    Public Shared Function CharsPaded(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, _
        ByVal trgtTbl As String, ByVal trgtFld As String, _
    ByVal connString As String, Optional ByVal cPreFix As String = "", Optional ByVal increment As Integer = 1) As String
        'Get Num type ID based on oGlobl_function
        Dim newID As String : newID = GetMax.CharsNewPaded(dataBaseTyp, trgtTbl, trgtFld, connString, cPreFix, increment)
        Return CharsBase(dataBaseTyp, newID, tblNm, fldNm, trgtTbl, trgtFld, connString)
    End Function
    Public Shared Function CharsPaded(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, _
        ByVal trgtTbl As String, ByVal trgtFld As String, _
    ByVal eConString As eConnString, Optional ByVal cPreFix As String = "", Optional ByVal increment As Integer = 1) As String
        ' The enum is resolved to a connection string once, so the candidate lookup and the write
        ' both use the same database.
        Return CharsPaded(dataBaseTyp, tblNm, fldNm, trgtTbl, trgtFld, oLIB.GetConnString(eConString), cPreFix, increment)
    End Function
    Public Shared Function CharsPaded(ByVal tblNm As String, ByVal fldNm As String, _
        ByVal trgtTbl As String, ByVal trgtFld As String, _
    Optional ByVal cPreFix As String = "", Optional ByVal increment As Integer = 1) As String
        'Get Num type ID based on oGlobl_function
        Dim newID As String : newID = GetMax.CharsNewPaded(HisabSys.BusinessData.Master.DataBaseType, trgtTbl, trgtFld, oLIB.GetConnString(eConnString.BussinessOrData), cPreFix, increment)
        ' This overload repeats the two steps of the connString overload with the business-data
        ' database type and connection, rather than delegating to it.
        Return CharsBase(HisabSys.BusinessData.Master.DataBaseType, newID, tblNm, fldNm, trgtTbl, trgtFld, oLIB.GetConnString(eConnString.BussinessOrData))
    End Function

End Class
End Namespace
