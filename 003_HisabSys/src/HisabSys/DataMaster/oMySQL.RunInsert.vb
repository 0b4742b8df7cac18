' Inserts rows over ODBC and returns either the new identity value or the raw non-query result.
' Each InsertAndGetNewAutoID overload resolves the SQL text and a connection (from an enum, a
' string or DataConnectionString), then reaches the OdbcConnection overload. That overload runs
' the INSERT and reads @@IDENTITY on the same connection. The InsertCommand overloads build the
' same INSERT text and hand it to NonQuery, and the BindingSource variants first derive the field
' list and the values from the bound data through CommaSeparatedList.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
    Partial Class Run
#Region "Insert/Add New rec"
#Region "Insert (strings)"
        ''' <summary>
        ''' Returns the identity value, or 0 when any step throws; the error text is shown only for
        ''' a z_user session.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String, oConn As OdbcConnection) As Integer
            InsertAndGetNewAutoID = 0
                Dim cmdNew As OdbcCommand = New OdbcCommand(sql, oConn)
                ' Attempt to open a database connection. 
                Dim cnState As ConnectionState = Nothing
                ''' If the connection could not be opened, then return 0 to the calling method
                Try
                    ' Test whether the connection is open. 
                    With oConn
                        ' The starting state is kept so that only a connection opened here is
                        ' closed again, leaving a caller's open connection open.
                        cnState = .State
                        If .State = ConnectionState.Open Then
                            ' Nothing to do, connection already open, 
                        Else
                            .Open()
                        End If
                        cmdNew.ExecuteNonQuery()
                        'this code is supposed to get the auto increment from table
                        Dim SelCmd As OdbcCommand = New OdbcCommand("SELECT @@IDENTITY", oConn)
                        Dim tid As Integer = Nothing
                        ' When no identity was generated the scalar is DBNull, and converting it
                        ' to Integer throws, so the caught path returns 0 even though the row may
                        ' already be inserted.
                        tid = SelCmd.ExecuteScalar()
                        InsertAndGetNewAutoID = tid
                        If cnState = ConnectionState.Closed Then .Close()
                    End With

                Catch ex As Exception
                    If SystemData.Master.z_user Then
                        MessageBox.Show(ex.Message, "oSQL.Run.InsertAndGetNewAutoID()")
                    End If
                Finally
                    If cnState = ConnectionState.Closed Then
                        ' State is used as a Boolean here: any state other than Closed, whose
                        ' value is zero, closes the connection.
                        If oConn.State Then oConn.Close()
                    End If
                End Try


        End Function

        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String,
                                           ByVal fldList As String, ByVal valueList As String,
                                           ByVal oConn As OdbcConnection) As Integer
            ' The value list is inserted verbatim, so literals must already be quoted; for example
            ' Items, "Code,Qty" and "'A',5" give INSERT INTO Items (Code,Qty)VALUES('A',5).
            Dim sql As String = "INSERT INTO " + tblNm + " (" + fldList + ")VALUES(" + valueList + ")"
            Return InsertAndGetNewAutoID(sql, oConn)
        End Function
        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String,
                                           ByVal fldList As String, ByVal valueList As String,
                                           ByVal eConString As eConnString) As Integer

            Return InsertAndGetNewAutoID(tblNm, fldList, valueList, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String,
                            ByVal fldList As String, ByVal valueList As String,
                            ByVal connString As String) As Integer
            ' An empty connection string returns -1 without touching the database, which keeps it
            ' apart from the 0 returned by a failed insert.
            If connString.Length > 0 Then
                Dim sql As String = "INSERT INTO " + tblNm + " (" + fldList + ")VALUES(" + valueList + ")"
                Return InsertAndGetNewAutoID(sql, connString)
            Else
                Return -1
            End If
        End Function

        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String, ByVal eConString As eConnString) As Integer
            Return InsertAndGetNewAutoID(sql, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String, ByVal connString As String) As Integer
            ' This call owns the connection and disposes it when the Using block ends; it starts
            ' closed, so the inner overload has already closed it after use.
            Using oConn As New OdbcConnection(connString)
                Return InsertAndGetNewAutoID(sql, oConn)
            End Using
        End Function
        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String) As Integer
            Return InsertAndGetNewAutoID(sql, oMySQL.DataConnectionString)
        End Function

        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String,
                            ByVal fldList As String, ByVal valueList As String) As Integer
            Return InsertAndGetNewAutoID(tblNm, fldList, valueList, oMySQL.DataConnectionString)
        End Function

        Public Shared Function InsertCommand(ByVal tblNm As String,
                    ByVal fldList As String, ByVal valueList As String,
                    ByVal eConString As eConnString) As Integer
            Return InsertCommand(tblNm, fldList, valueList, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function InsertCommand(ByVal tblNm As String,
                    ByVal fldList As String, ByVal valueList As String,
                    ByVal connString As String) As Integer

            Dim sql As String = "INSERT INTO " + tblNm + " (" + fldList + ")VALUES(" + valueList + ")"
            ' Returns Run's NonQuery result unchanged; DDL treats a value equal to NONQUERY_FAIL
            ' as failure.
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        Public Shared Function InsertCommand(ByVal tblNm As String,
                   ByVal fldList As String, ByVal valueList As String) As Integer
            Return InsertCommand(tblNm, fldList, valueList, oMySQL.DataConnectionString)
        End Function

        Public Shared Function InsertCommand(ByVal sql As String, ByVal connString As String) As Integer
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        Public Shared Function InsertCommand(ByVal sql As String) As Integer
            Return InsertCommand(sql, oMySQL.DataConnectionString)
        End Function
#End Region

#Region "INSERTION USING BINDING SOURCE"
        Public Shared Function InsertCommand(ByVal oBS As BindingSource,
                            ByVal FldListInclude As String,
                            ByVal eConString As eConnString) As Integer
            Return InsertCommand(oBS, FldListInclude, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function InsertCommand(ByVal oBS As BindingSource,
                                    ByVal FldListInclude As String,
                                    ByVal connString As String) As Integer
            ' 0 is returned when the BindingSource is empty or no field list can be resolved.
            InsertCommand = 0
            If oBS.Count > 0 Then
                ' A given field list is passed through OrderingOfFields together with the bound
                ' data, and an empty one asks OrderingOfFields to derive the list from oBS alone.
                If FldListInclude <> "" Then _
                   FldListInclude = oMySQL.CommaSeparatedList.OrderingOfFields(oBS, FldListInclude) _
                Else FldListInclude = oMySQL.CommaSeparatedList.OrderingOfFields(oBS)

                If FldListInclude <> "" Then
                    ' Values are produced for the same resolved list, so the columns and the
                    ' values stay in step.
                    Dim vals As String = CommaSeparatedList.ValesUsingBS(oBS, FldListInclude)
                    ' The table name is whatever text the DataSource's ToString returns.
                    InsertCommand = InsertCommand(oBS.DataSource.ToString, FldListInclude, vals, connString)
                End If
            End If
        End Function

        Public Shared Function InsertCommand(ByVal oBS As BindingSource, ByVal FldListInclude As String) As Integer
            InsertCommand = InsertCommand(oBS, FldListInclude, oMySQL.DataConnectionString)
        End Function
        Public Shared Function InsertCommand(ByVal oBS As BindingSource) As Integer
            ' An empty field list means the list is taken from the bound data.
            InsertCommand = InsertCommand(oBS, "")
        End Function
#End Region
#End Region
    End Class
End Class
End Namespace
