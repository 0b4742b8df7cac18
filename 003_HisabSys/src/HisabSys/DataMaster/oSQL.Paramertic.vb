' Builds SqlParameter objects and runs stored procedures through SqlClient. MkParam ensures a name
' starts with '@' and sets type, direction and value. MkParam3Collection prepares the output
' parameters @IS_SUCCESS, @ERROR_CODE and @ERROR_MSG, which the called procedure must declare. The
' RunStored overloads only resolve a connection string and a parameter list, then hand off to
' RunNonQuery, which executes the procedure and turns @IS_SUCCESS into its Boolean result.
' GetSalesByCategory and UpdateDemographics are standalone console examples that share nothing
' with the other methods.
Imports System.Data.SqlClient
Imports HisabSys.DataMaster.oSQL

Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    Partial Public NotInheritable Class Paramertic
        'https://docs.microsoft.com/en-us/sql/relational-databases/stored-procedures/execute-a-stored-procedure
        'Imagine a stored procedure like:
        'CREATE PROCEDURE SalesByCategory
        '@CategoryName nvarchar(15)
        'AS
        'SELECT ProductName, TotalPurchase=ROUND(SUM(CONVERT(decimal(14,2), OD.Quantity * (1-OD.Discount) * OD.UnitPrice)), 0) 
        'FROM [Order Details] OD
        '    JOIN Products P ON OD.ProductID = P.ProductID 
        '    JOIN Categories C ON P.CategoryID = C.CategoryID 
        'WHERE C.CategoryName = @CategoryName 
        'GROUP BY ProductName 
        'ORDER BY 2 DESC 
        Public Shared Sub GetSalesByCategory(ByVal connectionString As String, ByVal categoryName As String)
            ' Specify the name of the stored procedure to use.
            Const procedureName As String = "SalesByCategory"
            ' Create and open the connection in a using block. This ensures that 
            ' all resources will be closed and disposed when the code exits.
            Using CN As New SqlConnection(connectionString)
                ' Create the Command.
                Dim command As New SqlCommand
                command.Connection = CN
                command.CommandText = procedureName
                command.CommandType = CommandType.StoredProcedure
                ' Create and set the parameters.
                Dim catNameParam As New SqlParameter
                catNameParam.ParameterName = "@CategoryName"
                catNameParam.SqlDbType = SqlDbType.NVarChar
                catNameParam.Direction = ParameterDirection.Input
                ' categoryName travels as a typed parameter value and is never spliced into the
                ' command text.
                catNameParam.Value = categoryName
                command.Parameters.Add(catNameParam)
                ' Open the connection.
                CN.Open()
                Dim reader As SqlDataReader = command.ExecuteReader()

                'Check for retrieved rows before looping them.
                If reader.HasRows Then
                    While reader.Read()
                        ' {1:C} formats the second column as currency in the current culture.
                        Console.WriteLine("{0}: {1:C}",
                                          reader(0),
                                          reader(1))
                    End While
                Else
                    Console.WriteLine("No rows returned.")
                End If
            End Using
        End Sub

        ''' <summary>
        ''' ExecuteNonQuery's count is printed, so 0 means no store matched customerID. Exceptions
        ''' are written to the console and not rethrown.
        ''' </summary>
        Private Sub UpdateDemographics(ByVal customerID As Integer, ByVal demoXml As String, ByVal connectionString As String)
            ' Update the demographics for a store, which is stored
            ' as an xml column. 
            Dim commandText As String = "UPDATE Sales.Store SET Demographics = @demographics WHERE CustomerID = @ID;"
            Using connection As New SqlConnection(connectionString)
                Dim command As New SqlCommand(commandText, connection)
                command.Parameters.Add("@ID", SqlDbType.Int)
                command.Parameters("@ID").Value = customerID
                ' Use AddWithValue to assign Demographics.
                ' SQL Server will implicitly convert strings into XML.
                command.Parameters.AddWithValue("@demographics", demoXml)
                Try
                    connection.Open()
                    Dim i As Integer = command.ExecuteNonQuery()
                    Console.WriteLine("RowsAffected: {0}", i)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        End Sub


        ''' <summary>
        ''' After execution the procedure's value replaces the starting False, and RunNonQuery reads
        ''' it as its result.
        ''' </summary>
        Public Shared Function MkIS_SUCCESS() As SqlClient.SqlParameter
            Return MkParam("@IS_SUCCESS", SqlDbType.Bit, False, ParameterDirection.Output)
        End Function
        Public Shared Function MkERROR_CODE() As SqlClient.SqlParameter
            Return MkParam("@ERROR_CODE", SqlDbType.Int, 0, ParameterDirection.Output)
        End Function
        ''' <summary>
        ''' siz sets Size, which bounds the length of the message read back. A variable-length
        ''' output parameter needs a Size, so 100 applies when the caller gives none.
        ''' </summary>
        Public Shared Function MkERROR_MSG(Optional ByVal siz As Integer = 100) As SqlClient.SqlParameter
            Dim param As SqlClient.SqlParameter = MkParam("@ERROR_MSG", SqlDbType.VarChar, "", ParameterDirection.Output)
            With param
                .Size = siz
            End With
            Return param
        End Function

        Public Shared Function MkParam(ByVal nm$, ByVal valTyp As SqlDbType, ByVal val As Object, Optional ByVal direction As ParameterDirection = ParameterDirection.Input) As SqlClient.SqlParameter
            nm = CStr(IIf(nm.Substring(0, 1) = "@", nm, "@" & nm))
            Dim param As New SqlClient.SqlParameter
            With param
                .ParameterName = nm
                .SqlDbType = valTyp
                .Direction = direction
                .Value = val
            End With
            Return param
        End Function

        Public Shared Function MkParam(ByVal nm$, ByVal valTyp As DbType, ByVal val As Object, Optional ByVal direction As ParameterDirection = ParameterDirection.Input) As SqlClient.SqlParameter
            nm = CStr(IIf(nm.Substring(0, 1) = "@", nm, "@" & nm))
            Dim param As New SqlClient.SqlParameter
            With param
                .ParameterName = nm
                .DbType = valTyp
                .Direction = direction
                .Value = val
            End With
            Return param
        End Function

        Public Shared Function MkParamCollection() As List(Of SqlClient.SqlParameter)
            Return New List(Of SqlClient.SqlParameter)
        End Function
        ''' <summary>
        ''' Callers can append their own parameters to the returned list before passing it to
        ''' RunStored.
        ''' </summary>
        Public Shared Function MkParam3Collection(Optional ByVal MsgSiz As Integer = 100) As List(Of SqlClient.SqlParameter)
            Dim params As List(Of SqlClient.SqlParameter) = MkParamCollection()
            With params
                .Add(MkIS_SUCCESS)
                .Add(MkERROR_CODE)
                .Add(MkERROR_MSG(MsgSiz))
            End With
            Return params
        End Function
        Private Shared Function RunNonQuery(ByVal procNm As String, ByVal connString As String, ByVal params As List(Of SqlClient.SqlParameter), Optional ByVal timOut As Integer = -100) As Boolean
            Dim iRes As Integer = oSQL.NONQUERY_FAIL, oRes As Boolean = False
            Dim sqlCmdX As SqlClient.SqlCommand
            Dim Oy As SqlClient.SqlParameter
            Using CN As New SqlClient.SqlConnection(connString)
                sqlCmdX = New SqlClient.SqlCommand
                With sqlCmdX
                    .Connection = CN
                    .CommandText = procNm
                    .CommandType = CommandType.StoredProcedure
                    ' Oy is never added to the command. It only supplies the name searched for
                    ' after execution.
                    Oy = MkIS_SUCCESS()
                    If params.Count > 0 Then
                        For i As Integer = 0 To params.Count - 1
                            ' A SqlParameter can belong to only one SqlParameterCollection, so
                            ' the command's collection is cleared after the call, letting the
                            ' same list be used again in another call.
                            .Parameters.Add(params(i))
                        Next
                    End If
                End With
                Try
                    With CN
                        .Open()
                        ' The timeout changes only when timOut differs from oSQL.NONQUERY_FAIL;
                        ' otherwise the SqlCommand default stays.
                        If timOut <> oSQL.NONQUERY_FAIL Then sqlCmdX.CommandTimeout = timOut
                        iRes = sqlCmdX.ExecuteNonQuery()
                        If iRes <> oSQL.NONQUERY_FAIL Then
                            If sqlCmdX.Parameters.Count > 0 Then
                                For Each iy As SqlClient.SqlParameter In sqlCmdX.Parameters
                                    If iy.ParameterName.ToUpper.Contains(Oy.ParameterName.ToUpper) Then
                                        ' CBool on a DBNull value throws, which lands in the Catch
                                        ' and leaves the result False.
                                        oRes = CBool(iy.Value)
                                        Exit For
                                    End If
                                Next
                            Else
                                oRes = iRes <> oSQL.NONQUERY_FAIL
                            End If
                        End If
                        .Close()
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbCr & "SQL clip avaialable.", "oSQL.Parametric.NonQueryCommand()")
                    oLIB.copyToClip(procNm)
                Finally
                    sqlCmdX.Parameters.Clear()
                End Try
            End Using
            Return oRes
        End Function

        ''' <summary>
        ''' The overloads differ only in where the connection string comes from: passed directly,
        ''' resolved by oLIB.GetConnString from an eConnString, or taken from
        ''' oSQL.DataConnectionString.
        ''' </summary>
        Public Shared Function RunStored(ByVal procNm As String, ByVal connString As String, ByVal params As List(Of SqlClient.SqlParameter), Optional ByVal timOut As Integer = -100) As Boolean
            Return RunNonQuery(procNm, connString, params, timOut)
        End Function
        Public Shared Function RunStored(ByVal procNm As String, ByVal eConString As eConnString, ByVal params As List(Of SqlClient.SqlParameter), Optional ByVal timOut As Integer = -100) As Boolean
            Return RunNonQuery(procNm, oLIB.GetConnString(eConString), params, timOut)
        End Function
        Public Shared Function RunStored(ByVal procNm As String, ByVal params As List(Of SqlClient.SqlParameter), Optional ByVal timOut As Integer = -100) As Boolean
            Return RunNonQuery(procNm, oSQL.DataConnectionString, params, timOut)
        End Function
        ''' <summary>
        ''' Without a parameter list an empty one is passed, so RunNonQuery decides success by the
        ''' count test alone.
        ''' </summary>
        Public Shared Function RunStored(ByVal procNm As String, ByVal connString As String, Optional ByVal timOut As Integer = -100) As Boolean
            Return RunNonQuery(procNm, connString, New List(Of SqlClient.SqlParameter), timOut)
        End Function
        Public Shared Function RunStored(ByVal procNm As String, ByVal eConString As eConnString, Optional ByVal timOut As Integer = -100) As Boolean
            Return RunNonQuery(procNm, oLIB.GetConnString(eConString), New List(Of SqlClient.SqlParameter), timOut)
        End Function
    End Class
End Class
End Namespace
