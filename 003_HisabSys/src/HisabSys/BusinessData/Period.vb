' Finds the date span of a company's business data by querying the earliest and latest values of a
' configured date column in a configured table. InitPeriodTable must run first, with the security
' code that matches SystemData.Master.z_code; until then both names are empty and
' GetBusinessPeriod returns an empty sPeriods. The parameterless GetBusinessPeriod picks the open
' company. The coded overload builds the connection string through Master and uses OLE DB, SQL
' Server or ODBC according to Master.DataBaseType.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc

Namespace HisabSys.BusinessData
Public NotInheritable Class Period
    ''' <summary>
    ''' Table and column names are shared by all callers; they stay empty until a successful
    ''' InitPeriodTable and change only through it.
    ''' </summary>
    Private Shared PeriodTable_v As String = ""
    Private Shared PeriodDateField_v As String = ""
    '===============================================================================
    Public Shared ReadOnly Property PeriodTable() As String
        Get
            Return PeriodTable_v
        End Get
    End Property
    '===============================================================================
    Public Shared ReadOnly Property PeriodDateField() As String
        Get
            Return PeriodDateField_v
        End Get
    End Property
    '===============================================================================
    Public Shared Sub InitPeriodTable(ByVal security As String, ByVal cPeriodTable As String, ByVal cPeriodDateField As String)
        If SystemData.Master.z_code = security Then
            If cPeriodTable.ToString.Length > 0 AndAlso cPeriodDateField.ToString.Length > 0 Then
                PeriodTable_v = cPeriodTable
                PeriodDateField_v = cPeriodDateField
            End If
        End If
    End Sub
    '===============================================================================
    Public Shared Function GetBusinessPeriod(ByVal CoCode As String) As sPeriods
        Dim periods As New sPeriods
        If CoCode.ToString.Trim.Length > 0 Then
            If PeriodTable.ToString.Trim.Length > 0 AndAlso PeriodDateField.ToString.Trim.Length > 0 Then
                ' The names are concatenated into the SQL text, so they must be valid identifiers
                ' for the chosen database; an aggregate without GROUP BY returns a single row.
                Dim strSql As String = "SELECT MIN(" & PeriodDateField & ") AS mindt,MAX(" & PeriodDateField & ") AS maxdt FROM " & PeriodTable
                Dim connStr As String = Master.MkConnString(CoCode)
                ' MinValue is the result for a failed query and also for NULL aggregates, since
                ' CDate of Nothing gives the default DateTime, which is MinValue; for example, an
                ' empty table yields MinValue for both dates.
                Dim openDt As DateTime = DateTime.MinValue
                Dim closeDt As DateTime = DateTime.MinValue
                Try
                    ' A DataBaseType other than these three runs no query and leaves both dates at
                    ' MinValue.
                    Select Case Master.DataBaseType
                        Case eDataBaseTyp.MDB
                            Using conn As New OleDbConnection(connStr)
                                Using cmd As New OleDbCommand(strSql, conn)
                                    conn.Open()
                                    Using rdr As OleDbDataReader = cmd.ExecuteReader()
                                        If rdr.HasRows Then
                                            While rdr.Read()
                                                openDt = CDate(IIf(IsDBNull(rdr("mindt")), Nothing, rdr("mindt")))
                                                closeDt = CDate(IIf(IsDBNull(rdr("maxdt")), Nothing, rdr("maxdt")))
                                            End While
                                        End If
                                    End Using
                                    conn.Close()
                                End Using
                            End Using
                        Case eDataBaseTyp.SQLServer
                            Using conn As New SqlConnection(connStr)
                                Using cmd As New SqlCommand(strSql, conn)
                                    conn.Open()
                                    Using rdr As SqlDataReader = cmd.ExecuteReader()
                                        If rdr.HasRows Then
                                            While rdr.Read()
                                                openDt = CDate(IIf(IsDBNull(rdr("mindt")), Nothing, rdr("mindt")))
                                                closeDt = CDate(IIf(IsDBNull(rdr("maxdt")), Nothing, rdr("maxdt")))
                                            End While
                                        End If
                                    End Using
                                    conn.Close()
                                End Using
                            End Using
                        Case eDataBaseTyp.MySQL
                            Using conn As New OdbcConnection(connStr)
                                Using cmd As New OdbcCommand(strSql, conn)
                                    conn.Open()
                                    Using rdr As OdbcDataReader = cmd.ExecuteReader()
                                        If rdr.HasRows Then
                                            While rdr.Read()
                                                openDt = CDate(IIf(IsDBNull(rdr("mindt")), Nothing, rdr("mindt")))
                                                closeDt = CDate(IIf(IsDBNull(rdr("maxdt")), Nothing, rdr("maxdt")))
                                            End While
                                        End If
                                    End Using
                                    conn.Close()
                                End Using
                            End Using
                    End Select
                Catch ex As Exception
                    ' Errors are swallowed; the message box appears only when z_user is set, and
                    ' the method still returns MinValue dates or whatever was read before the
                    ' failure.
                    If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "BusinessData.Period.GetBusinessPeriod()")
                End Try
                periods.Open_dt = openDt
                periods.Close_dt = closeDt
            End If
        End If
        Return periods
    End Function
    '===============================================================================
    Public Shared Function GetBusinessPeriod() As sPeriods
        ' Uses the open company's CurCode; when EmptyCo is set, returns an empty sPeriods without
        ' a query.
        Dim periods As sPeriods
        If Not SystemData.Company.Master.EmptyCo Then
            periods = GetBusinessPeriod(SystemData.Company.Master.CurCode)
        Else
            periods = New sPeriods
        End If
        Return periods
    End Function
End Class
End Namespace
