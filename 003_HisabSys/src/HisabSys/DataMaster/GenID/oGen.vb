Namespace HisabSys.DataMaster.GenID
    ''' <summary>
    ''' Provides primary static fucntion for get new field ID/code
    ''' </summary>
    Public NotInheritable Class GetInsertedID
       
        ''' <summary>
        ''' Gets a uniq (padded) ID/Code for passed table and the field having numeric values.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="nLen">Passed padded string length. If this is passes 0 then it's length will be take from table's field.</param>
        ''' <param name="connString">Passed connection string to connect with database.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <param name="cPreFix">Optional - Pre-text with padded ID.</param>
        ''' <returns>It returns a uniq (padded) ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed the number found under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.
        ''' The passed ID/Code can be Pre-text with padded ID. Like, 001 + 001 = EXA001.</remarks>
        Private Shared Function CharsBase(ByVal dataBaseTyp As eDataBaseTyp, _
                                            ByVal tblNm As String, _
                                            ByVal fldNm As String, _
                                            ByVal nLen As Integer, _
                                            ByVal connString As String, _
                                            ByVal bUseMissing As Boolean, _
                                            ByVal extndFldList As String, _
                                            ByVal extndFldVal As String, _
                                            Optional ByVal cPreFix As String = "") As String
            ' This stays empty until an INSERT succeeds.
            Dim strGetInsertdID As String = ""
            Select Case dataBaseTyp
                Case eDataBaseTyp.MDB
                    ' A blank connection string falls back to the default MDB connection.
                    If connString.Length <= 0 Then connString = oMDB.DataConnectionString
                   
                    Using cnn As New System.Data.OleDb.OleDbConnection(connString)
                        Dim sSql As String = ""
                        Try
                            cnn.Open()
                            ' For text columns MAX compares as text. It matches the numeric
                            ' maximum only while all codes share one width, since "9" sorts above
                            ' "10".
                            sSql = "SELECT MAX(" & fldNm & ") FROM " & tblNm
                            Dim cmd As New System.Data.OleDb.OleDbCommand(sSql, cnn)
                            Dim mxNm = cmd.ExecuteScalar()
                            ' FoundMax stays 0 whenever MAX is not a String, which covers an empty
                            ' table and numeric columns. The new code then starts from 1.
                            Dim FoundMax As Integer
                            If TypeOf mxNm Is String Then
                                FoundMax = oLIB.Strings.ToDigit(mxNm)
                                ' The width comes from the stored maximum only when the caller
                                ' passed 0 or less. It counts every character of that value, a
                                ' prefix included.
                                If nLen <= 0 Then nLen = mxNm.ToString.Length
                            ElseIf TypeOf mxNm Is DBNull Then
                                ' On an empty table the column's declared MaxLength replaces nLen
                                ' only when the caller passed 0 or less. If no column info
                                ' comes back, the passed nLen stays.
                                Dim nmFieldInfo As DataColumn = oMDB.CommaSeparatedList.GetColumnInfo(tblNm, fldNm, connString)
                                If Not nmFieldInfo Is Nothing AndAlso nLen <= 0 Then
                                    nLen = nmFieldInfo.MaxLength
                                End If
                            End If

                            Dim IDMissed As String = ""
                            If bUseMissing = True Then
                                sSql = "SELECT " & fldNm & " FROM " & tblNm
                                cmd.CommandText = sSql
                                Dim allIDs As String = ""
                                Dim rd As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader
                                If rd.HasRows Then
                                    While rd.Read
                                        ' A null value becomes an empty entry in the list, since
                                        ' ToString on DBNull gives an empty string.
                                        allIDs = allIDs + IIf(allIDs.Length > 0, ",", "") + rd(fldNm).ToString
                                    End While
                                End If
                                ' The reader is closed here because the same command and
                                ' connection run the INSERT next.
                                rd.Close()

                                ' Only numbers from 1 to FoundMax are tried, each padded to nLen
                                ' and looked up in the comma list. For stored codes 001, 002, 004
                                ' with nLen 3, "003" is the first one missing and becomes
                                ' IDMissed. When FoundMax is 0 the loop does not run.
                                For i As Integer = 1 To FoundMax
                                    Dim [cStr] As String = oLIB.Strings.ToPaddedID(i, nLen, cPreFix, "0")
                                    If oLIB.VFP.IsInList([cStr], allIDs) = False Then
                                        IDMissed = [cStr]
                                        Exit For
                                    End If
                                Next
                            End If

                            ' A gap found below the maximum is taken before FoundMax + 1, and it
                            ' carries cPreFix like the stored codes.
                            If IDMissed.Length > 0 Then
                                ' Extra columns are added only when both the list and the values
                                ' are non-empty. extndFldVal goes into the statement as it is, so
                                ' it must already be in SQL literal form and in the same order as
                                ' extndFldList.
                                If extndFldList.Length > 0 And extndFldVal.Length > 0 Then
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & "," & extndFldList & ")VALUES(" & oLIB.Strings.ToSave(IDMissed) & "," & extndFldVal & ") "
                                Else
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & oLIB.Strings.ToSave(IDMissed) & ") "
                                End If

                                cmd.CommandText = sSql
                                ' The code is returned only when the INSERT reports at least one
                                ' row. Otherwise the result stays empty.
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = IDMissed
                                End If
                            Else
                                ' The next number is FoundMax + 1, padded to nLen with cPreFix.
                                ' For FoundMax 10 the number padded is 11.
                                Dim cStrNew As String = oLIB.Strings.ToPaddedID(FoundMax + 1, nLen, cPreFix, "0")
                                If extndFldList.Length > 0 And extndFldVal.Length > 0 Then
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & "," & extndFldList & ")VALUES(" & oLIB.Strings.ToSave(cStrNew) & "," & extndFldVal & ") "
                                Else
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & oLIB.Strings.ToSave(cStrNew) & ") "
                                End If

                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = cStrNew
                                End If
                            End If

                        Catch err As Exception
                            ' Errors are not rethrown. The message is shown only when z_user is
                            ' set, and the method returns the empty string.
                            If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbCrLf & err.Message, "GenID.GetInsertedID.CharsBase()")
                        End Try
                    End Using
                ' These are the same steps as the MDB branch, run through SqlClient. The three
                ' branches need to be changed together.
                Case eDataBaseTyp.SQLServer
                    If connString.Length <= 0 Then connString = oSQL.DataConnectionString
                    Using cnn As New System.Data.SqlClient.SqlConnection(connString)
                        Dim sSql As String = ""
                        Try
                            cnn.Open()
                            sSql = "SELECT MAX(" & fldNm & ") FROM " & tblNm
                            Dim cmd As New System.Data.SqlClient.SqlCommand(sSql, cnn)
                            Dim mxNm = cmd.ExecuteScalar()
                            Dim FoundMax As Integer
                            If TypeOf mxNm Is String Then
                                FoundMax = oLIB.Strings.ToDigit(mxNm)
                                If nLen <= 0 Then nLen = mxNm.ToString.Length
                            ElseIf TypeOf mxNm Is DBNull Then
                                Dim nmFieldInfo As DataColumn = oSQL.CommaSeparatedList.GetColumnInfo(tblNm, fldNm, connString)
                                If Not nmFieldInfo Is Nothing AndAlso nLen <= 0 Then
                                    nLen = nmFieldInfo.MaxLength
                                End If
                            End If

                            Dim IDMissed As String = ""
                            If bUseMissing = True Then
                                sSql = "SELECT " & fldNm & " FROM " & tblNm
                                cmd.CommandText = sSql
                                Dim allIDs As String = ""
                                Dim rd As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
                                If rd.HasRows Then
                                    While rd.Read
                                        allIDs = allIDs + IIf(allIDs.Length > 0, ",", "") + rd(fldNm).ToString
                                    End While
                                End If
                                rd.Close()

                                For i As Integer = 1 To FoundMax
                                    Dim [cStr] As String = oLIB.Strings.ToPaddedID(i, nLen, cPreFix, "0")
                                    If oLIB.VFP.IsInList([cStr], allIDs) = False Then
                                        IDMissed = [cStr]
                                        Exit For
                                    End If
                                Next
                            End If

                            If IDMissed.Length > 0 Then
                                If extndFldList.Length > 0 And extndFldVal.Length > 0 Then
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & "," & extndFldList & ")VALUES(" & oLIB.Strings.ToSave(IDMissed) & "," & extndFldVal & ") "
                                Else
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & oLIB.Strings.ToSave(IDMissed) & ") "
                                End If


                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = IDMissed
                                End If
                            Else
                                Dim cStrNew As String = oLIB.Strings.ToPaddedID(FoundMax + 1, nLen, cPreFix, "0")
                                If extndFldList.Length > 0 And extndFldVal.Length > 0 Then
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & "," & extndFldList & ")VALUES(" & oLIB.Strings.ToSave(cStrNew) & "," & extndFldVal & ") "
                                Else
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & oLIB.Strings.ToSave(cStrNew) & ") "
                                End If

                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = cStrNew
                                End If
                            End If

                        Catch err As Exception
                            If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbCrLf & err.Message, "GenID.GetInsertedID.CharsBase()")
                        End Try
                    End Using
                ' These are the same steps, run through ODBC. The connection is made by
                ' oMySQL.getNewConnection instead of a constructor.
                Case eDataBaseTyp.MySQL
                    If connString.Length <= 0 Then connString = oMySQL.DataConnectionString
                    Using cnn As System.Data.Odbc.OdbcConnection = oMySQL.getNewConnection(connString)
                        Dim sSql As String = ""
                        Try
                            cnn.Open()
                            sSql = "SELECT MAX(" & fldNm & ") FROM " & tblNm
                            Dim cmd As New System.Data.Odbc.OdbcCommand(sSql, cnn)
                            Dim mxNm = cmd.ExecuteScalar()
                            Dim FoundMax As Integer
                            If TypeOf mxNm Is String Then
                                FoundMax = oLIB.Strings.ToDigit(mxNm)
                                If nLen <= 0 Then nLen = mxNm.ToString.Length
                            ElseIf TypeOf mxNm Is DBNull Then
                                Dim NmFieldInfo As DataColumn = oMySQL.CommaSeparatedList.GetColumnInfo(tblNm, fldNm, connString)
                                If Not NmFieldInfo Is Nothing AndAlso nLen <= 0 Then
                                    nLen = NmFieldInfo.MaxLength
                                End If
                            End If

                            Dim IDMissed As String = ""
                            If bUseMissing = True Then
                                sSql = "SELECT " & fldNm & " FROM " & tblNm
                                cmd.CommandText = sSql
                                Dim allIDs As String = ""
                                Dim rd As System.Data.Odbc.OdbcDataReader = cmd.ExecuteReader
                                If rd.HasRows Then
                                    While rd.Read
                                        allIDs = allIDs + IIf(allIDs.Length > 0, ",", "") + rd.Item(fldNm).ToString
                                    End While
                                End If
                                rd.Close()

                                For i As Integer = 1 To FoundMax
                                    Dim [cStr] As String = oLIB.Strings.ToPaddedID(i, nLen, cPreFix, "0")
                                    If oLIB.VFP.IsInList([cStr], allIDs) = False Then
                                        IDMissed = [cStr]
                                        Exit For
                                    End If
                                Next
                            End If

                            If IDMissed.Length > 0 Then
                                If extndFldList.Length > 0 And extndFldVal.Length > 0 Then
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & "," & extndFldList & ")VALUES(" & oLIB.Strings.ToSave(IDMissed) & "," & extndFldVal & ") "
                                Else
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & oLIB.Strings.ToSave(IDMissed) & ") "
                                End If

                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = IDMissed
                                End If
                            Else
                                Dim cStrNew As String = oLIB.Strings.ToPaddedID(FoundMax + 1, nLen, cPreFix, "0")
                                If extndFldList.Length > 0 And extndFldVal.Length > 0 Then
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & "," & extndFldList & ")VALUES(" & oLIB.Strings.ToSave(cStrNew) & "," & extndFldVal & ") "
                                Else
                                    sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & oLIB.Strings.ToSave(cStrNew) & ") "
                                End If

                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = cStrNew
                                End If
                            End If

                        Catch err As Exception
                            If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbCrLf & err.Message, "GenID.GetInsertedID.CharsBase()")
                        End Try
                    End Using
            End Select
            ' This is also what comes back for a database type outside the three cases.
            Return strGetInsertdID
        End Function

        ''' <summary>
        ''' This overload passes "" for both the list and the values, so the INSERT fills the code
        ''' column only.
        ''' </summary>
        Private Shared Function CharsBase(ByVal dataBaseTyp As eDataBaseTyp, _
                                            ByVal tblNm As String, _
                                            ByVal fldNm As String, _
                                            ByVal nLen As Integer, _
                                            ByVal connString As String, _
                                            ByVal bUseMissing As Boolean, _
                                            Optional ByVal cPreFix As String = "") As String
            Return CharsBase(dataBaseTyp, tblNm, fldNm, nLen, connString, bUseMissing, "", "", cPreFix)
        End Function
        ''' <summary>
        ''' Gets a uniq (padded) ID/Code for passed table and the field having numeric values.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="nLen">Passed padded string length. If this is passes 0 then it's length will be take from table's field.</param>
        ''' <param name="connString">Passed connection string to connect with database.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <returns>It returns a uniq (padded) ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed the number found under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.</remarks>
        Public Shared Function Chars(ByVal dataBaseTyp As eDataBaseTyp, _
                                            ByVal tblNm As String, _
                                            ByVal fldNm As String, _
                                            ByVal nLen As Integer, _
                                            ByVal connString As String, _
                                            ByVal extndFldList As String, _
                                            ByVal extndFldVal As String, _
                                            Optional ByVal bUseMissing As Boolean = True) As String
            ' This overload always passes "" as the prefix.
            Return CharsBase(dataBaseTyp, tblNm, fldNm, nLen, connString, bUseMissing, extndFldList, extndFldVal, "")
        End Function
        ''' <summary>
        ''' Gets a uniq (padded) ID/Code for passed table and the field having numeric values.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="nLen">Passed padded string length. If this is passes 0 then it's length will be take from table's field.</param>
        ''' <param name="connString">Passed connection string to connect with database.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <returns>It returns a uniq (padded) ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed a number found under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.</remarks>
        Public Shared Function Chars(ByVal dataBaseTyp As eDataBaseTyp, _
                                            ByVal tblNm As String, _
                                            ByVal fldNm As String, _
                                            ByVal nLen As Integer, _
                                            ByVal connString As String, _
                                            Optional ByVal bUseMissing As Boolean = True) As String
            ' Seven arguments resolve to the shorter CharsBase overload, so no extra columns and
            ' no prefix are used.
            Return CharsBase(dataBaseTyp, tblNm, fldNm, nLen, connString, bUseMissing, "")
        End Function

        ''' <summary>
        ''' Gets a uniq (padded) ID/Code for passed table and the field having numeric values, connecting by the passed connection string type.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="nLen">Passed padded string length. If this is passes 0 then it's length will be take from table's field.</param>
        ''' <param name="eConString">Passed connection string type to connect with database.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        Public Shared Function Chars(ByVal dataBaseTyp As eDataBaseTyp, _
                                            ByVal tblNm As String, _
                                            ByVal fldNm As String, _
                                            ByVal nLen As Integer, _
                                            ByVal eConString As eConnString, _
                                            Optional ByVal bUseMissing As Boolean = True) As String
            Return CharsBase(dataBaseTyp, tblNm, fldNm, nLen, oLIB.GetConnString(eConString), bUseMissing, "")
        End Function

        ''' <summary>
        ''' Gets a uniq (padded) ID/Code for table and fields to be passed as having numeric values from application default database like the connection is your Master Connection. Also the database type will be taken from Master tab in settings form.
        ''' </summary>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="nLen">Passed padded string length. If this is passes 0 then it's length will be take from table's field.</param>
        ''' <param name="cPreFix">Optional - Pre-fix text with the padded ID/Code. Default treated null or blank.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <returns>It return a uniq (padded) ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed a number found under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.</remarks>
        Public Shared Function Chars(ByVal tblNm As String, _
                                            ByVal fldNm As String, _
                                            ByVal nLen As Integer, _
                                            Optional ByVal cPreFix As String = "", _
                                            Optional ByVal bUseMissing As Boolean = True) As String
            ' The database type comes from BusinessData.Master.DataBaseType and the connection
            ' from the BussinessOrData entry.
            Return CharsBase(BusinessData.Master.DataBaseType, tblNm, fldNm, nLen, oLIB.GetConnString(eConnString.BussinessOrData), bUseMissing, "", "", cPreFix)
        End Function
        ''' <summary>
        ''' Gets a uniq (padded) ID/Code  for table and fields to be passed as having numeric values from application default database like the connection is your Master Connection. Also the database type will be taken from Master tab in settings form.
        ''' </summary>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="cPreFix">Optional - Pre-fix text with the padded ID/Code. Default treated null or blank.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <returns>It return a uniq (padded) ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed a number exists under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.</remarks>
        Public Shared Function Chars(ByVal tblNm As String, _
                                            ByVal fldNm As String, _
                                            Optional ByVal cPreFix As String = "", _
                                            Optional ByVal bUseMissing As Boolean = True) As String
            ' nLen 0 makes CharsBase take the width from the stored maximum or, on an empty table,
            ' from the column.
            Return GetInsertedID.Chars(tblNm, fldNm, 0, cPreFix, bUseMissing)
        End Function

        '-------------------------
        Private Shared Function IntBase(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal connString As String, ByVal bUseMissing As Boolean) As String
            ' -1 means nothing was inserted or an error occurred. The return type turns the
            ' Integer into a String, and the Int wrappers turn it back.
            Dim strGetInsertdID As Integer = -1
            Select Case dataBaseTyp
                Case eDataBaseTyp.MDB
                    If connString.Length <= 0 Then connString = oMDB.DataConnectionString
                    ' Only the data source and password of the passed string are kept, and
                    ' oMDB.mkAdvConnString rebuilds the connection from them. Any other setting in
                    ' the passed string is dropped.
                    Dim mdbNm As String = CommonAll.GetMdbDatasourceNmFromConnString(connString)
                    Dim mdbPwd As String = CommonAll.GetMdbDatabasePwdFromConnString(connString)
                    connString = oMDB.mkAdvConnString(mdbNm, mdbPwd, True)
                    Using cnn As New System.Data.OleDb.OleDbConnection(connString)
                        Dim sSql As String = ""
                        Try
                            cnn.Open()
                            sSql = "SELECT MAX(" & fldNm & ") FROM " & tblNm
                            Dim cmd As New System.Data.OleDb.OleDbCommand(sSql, cnn)
                            ' On an empty table MAX yields DBNull, which is taken as 0, so the
                            ' first id inserted is 1.
                            Dim mxVal As Object = cmd.ExecuteScalar()
                            Dim mxID As Integer = If(IsDBNull(mxVal), 0, CInt(mxVal))

                            Dim IDMissed As Integer = -1
                            If bUseMissing = True Then
                                sSql = "SELECT " & fldNm & " FROM " & tblNm
                                cmd.CommandText = sSql
                                Dim allIDs As String = ""
                                Dim rd As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader
                                If rd.HasRows Then
                                    While rd.Read
                                        allIDs = allIDs + IIf(allIDs.Length > 0, ",", "") + rd(fldNm).ToString
                                    End While
                                End If
                                rd.Close()

                                ' Candidates are compared unpadded through i.ToString, unlike the
                                ' padded compare in CharsBase. For stored ids 1, 2, 4 the scan
                                ' gives 3. For 1, 2, 3 no gap is found and mxID + 1 is used.
                                For i As Integer = 1 To mxID
                                    If oLIB.VFP.IsInList(i.ToString, allIDs) = False Then
                                        IDMissed = i
                                        Exit For
                                    End If
                                Next
                            End If

                            ' IDMissed stays -1 when bUseMissing is False or no gap exists, which
                            ' sends the insert to the maximum plus one.
                            If IDMissed > 0 Then
                                sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & IDMissed.ToString & ") "
                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = IDMissed
                                End If
                            Else
                                ' The database does the addition from the text "mxID + 1". The
                                ' value returned below is computed separately as mxID + 1, so the
                                ' two must stay the same. For mxID 10 the statement holds
                                ' "VALUES(10 + 1)" and 11 is returned.
                                sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & mxID.ToString & " + 1) "
                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = mxID + 1
                                End If
                            End If

                        Catch err As Exception
                            If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbCrLf & err.Message, "GenID.GetInsertedID.IntBase()")
                        End Try
                    End Using
                Case eDataBaseTyp.SQLServer
                    If connString.Length <= 0 Then connString = oSQL.DataConnectionString
                    Using cnn As New System.Data.SqlClient.SqlConnection(connString)
                        Dim sSql As String = ""
                        Try
                            cnn.Open()
                            sSql = "SELECT MAX(" & fldNm & ") FROM " & tblNm
                            Dim cmd As New System.Data.SqlClient.SqlCommand(sSql, cnn)
                            Dim mxVal As Object = cmd.ExecuteScalar()
                            Dim mxID As Integer = If(IsDBNull(mxVal), 0, CInt(mxVal))

                            Dim IDMissed As Integer = -1
                            If bUseMissing = True Then
                                sSql = "SELECT " & fldNm & " FROM " & tblNm
                                cmd.CommandText = sSql
                                Dim allIDs As String = ""
                                Dim rd As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
                                If rd.HasRows Then
                                    While rd.Read
                                        allIDs = allIDs + IIf(allIDs.Length > 0, ",", "") + rd(fldNm).ToString
                                    End While
                                End If
                                rd.Close()

                                For i As Integer = 1 To mxID
                                    If oLIB.VFP.IsInList(i.ToString, allIDs) = False Then
                                        IDMissed = i
                                        Exit For
                                    End If
                                Next
                            End If

                            If IDMissed > 0 Then
                                sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & IDMissed.ToString & ") "
                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = IDMissed
                                End If
                            Else
                                sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & mxID.ToString & " + 1) "
                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = mxID + 1
                                End If
                            End If

                        Catch err As Exception
                            If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbCrLf & err.Message, "GenID.GetInsertedID.IntBase()")
                        End Try
                    End Using
                Case eDataBaseTyp.MySQL
                    If connString.Length <= 0 Then connString = oMySQL.DataConnectionString
                    Using cnn As System.Data.Odbc.OdbcConnection = oMySQL.getNewConnection(connString)
                        Dim sSql As String = ""
                        Try
                            cnn.Open()
                            sSql = "SELECT MAX(" & fldNm & ") FROM " & tblNm
                            Dim cmd As New System.Data.Odbc.OdbcCommand(sSql, cnn)
                            Dim mxVal As Object = cmd.ExecuteScalar()
                            Dim mxID As Integer = If(IsDBNull(mxVal), 0, CInt(mxVal))

                            Dim IDMissed As Integer = -1
                            If bUseMissing = True Then
                                sSql = "SELECT " & fldNm & " FROM " & tblNm
                                cmd.CommandText = sSql
                                Dim allIDs As String = ""
                                Dim rd As System.Data.Odbc.OdbcDataReader = cmd.ExecuteReader
                                If rd.HasRows Then
                                    While rd.Read
                                        allIDs = allIDs + IIf(allIDs.Length > 0, ",", "") + rd(fldNm).ToString
                                    End While
                                End If
                                rd.Close()

                                For i As Integer = 1 To mxID
                                    If oLIB.VFP.IsInList(i.ToString, allIDs) = False Then
                                        IDMissed = i
                                        Exit For
                                    End If
                                Next
                            End If

                            If IDMissed > 0 Then
                                sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & IDMissed.ToString & ") "
                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = IDMissed
                                End If
                            Else
                                sSql = "INSERT INTO " & tblNm & " (" & fldNm & ")VALUES(" & mxID.ToString & " + 1) "
                                cmd.CommandText = sSql
                                If cmd.ExecuteNonQuery > 0 Then
                                    strGetInsertdID = mxID + 1
                                End If
                            End If

                        Catch err As Exception
                            If HisabSys.SystemData.Master.z_user Then MessageBox.Show("DEVELOPER Msg: " & vbCrLf & err.Message, "GenID.GetInsertedID.IntBase()")
                        End Try
                    End Using
            End Select
            Return strGetInsertdID
        End Function

        ''' <summary>
        ''' Gets a uniq ID/Code for passed table and the field having numeric values.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="connString">Passed connection string to connect with database.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <returns>It returns a uniq ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed a number exists under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.</remarks>
        Public Shared Function [Int](ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal connString As String, Optional ByVal bUseMissing As Boolean = True) As Integer
            Return IntBase(dataBaseTyp, tblNm, fldNm, connString, bUseMissing)
        End Function

        Public Shared Function [Int](ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal eConString As eConnString, Optional ByVal bUseMissing As Boolean = True) As Integer
            Return IntBase(dataBaseTyp, tblNm, fldNm, oLIB.GetConnString(eConString), bUseMissing)
        End Function

        ''' <summary>
        ''' Gets a uniq ID/Code for table and fields to be passed as having numeric values from application default database like the connection is your Master Connection. Also the database type will be taken from Master tab in settings form.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <returns>It return a uniq ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed a number exists under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.</remarks>
        Public Shared Function [Int](ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, Optional ByVal bUseMissing As Boolean = True) As Integer
            ' An empty connection string makes IntBase use the provider's default connection.
            Return IntBase(dataBaseTyp, tblNm, fldNm, "", bUseMissing)
        End Function

        ''' <summary>
        ''' Gets a uniq ID/Code for table and fields to be passed as having numeric values from application default database like the connection is your Master Connection. Also the database type will be taken from Master tab in settings form.
        ''' </summary>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="bUseMissing">Passed Boolean value, if this is passes a true value then it will try to insert missed numbers in new inserted ID. Default is True.</param>
        ''' <returns>It return a uniq ID/Code having integer values. If connection fails/create an error then it return 0 value.</returns>
        ''' <remarks>It checks by passed parameter - if insert the really missed a number exists under the maximum values of that ID/Code. Like, the ID/Code are 001, 002, 003, 004, 007, 008, 009, 010.
        ''' Here is a gap between - 004 and 007, ie 005 and 006 are missed. So, it will return 005 as a new ID/Code. If not found any gap then it will work normally - increasing by 1 (in above). So, 011 will be returned.</remarks>
        Public Shared Function [Int](ByVal tblNm As String, ByVal fldNm As String, Optional ByVal bUseMissing As Boolean = True) As Integer
            Return IntBase(BusinessData.Master.DataBaseType, tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData), bUseMissing)
        End Function

        Public Shared Function IntBusiness(ByVal tblNm As String, ByVal fldNm As String, Optional ByVal bUseMissing As Boolean = True) As Integer
            ' This makes the same call as the Int overload that takes only the table and field.
            Return IntBase(BusinessData.Master.DataBaseType, tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData), bUseMissing)
        End Function
    End Class

    ''' <summary>
    ''' Reads the current maximum only. Nothing is inserted, so a code built from it is not held for
    ''' the caller.
    ''' </summary>
    Public NotInheritable Class GetMax
        ''' <summary>
        ''' Gets the maximum ID/Code for the passed table and the field. By default, it returns as a string value.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="connString">Passed connection string to connect with database.</param>
        ''' <returns>It returns the maximum ID/Code if found. If not found or something wrong then it returns null ot blank.</returns>
        Public Shared Function Chars(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal connString As String) As String
            Select Case dataBaseTyp
                Case eDataBaseTyp.MDB
                    Return oMDB.Run.GetValue("SELECT MAX(" & fldNm & ") FROM " & tblNm, connString).ToString
                Case eDataBaseTyp.SQLServer
                    Return oSQL.Run.GetValue("SELECT MAX(" & fldNm & ") FROM " & tblNm, connString).ToString
                Case eDataBaseTyp.MySQL
                    Return oMySQL.Run.GetValue("SELECT MAX(" & fldNm & ") FROM " & tblNm, connString).ToString
            End Select
            ' Returned for a database type outside the three cases.
            Return ""
        End Function

        Public Shared Function Chars(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal eConString As eConnString) As String
            Return Chars(dataBaseTyp, tblNm, fldNm, oLIB.GetConnString(eConString))
        End Function


        ''' <summary>
        ''' Gets the maximum ID/Code for table and fields to be passed from application default database like the connection is your Master Connection. Also the database type will be taken from Master tab in settings form. Bydefault, the returning ID/Code is treated as string value.
        ''' </summary>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <returns>It returns the maximum ID/Code if found. If not found or something wrong then it returns null ot blank.</returns>
        Public Shared Function Chars(ByVal tblNm As String, ByVal fldNm As String) As String
            Return CType(Chars(BusinessData.Master.DataBaseType, tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData)), String).ToString
        End Function

        ''' <summary>
        ''' It returns a NEW ID/Code of the passed table and fields (of database dataBaseTyp). It gets maximum and adds 1 (if no increment value is passed) with that maximum ID/Code. By default the behavior of the ID/Code is string value.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="connString">Passed connection string to connect with database.</param>
        ''' <param name="cPreFix">Optional - Pre-text with the padded ID.</param>
        ''' <param name="increment">Optional - Value to add with the found maximum ID/Code. Default is 1.</param>
        ''' <returns>It returns a New padded ID. If connection fails/create an error then it return null or blank.</returns>
        Public Shared Function CharsNewPaded(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal connString As String, Optional ByVal cPreFix As String = "", Optional ByVal increment As Integer = 1) As String
            Dim mxCode As String = Chars(dataBaseTyp, tblNm, fldNm, connString)
            Dim nLen As Integer = 0

            ' This is False only when mxCode is Nothing, and then nLen stays 0.
            If TypeOf (mxCode) Is String Then
                If CType(mxCode, String).Length > 0 Then
                    nLen = CType(mxCode, String).Length
                Else
                    ' Reached when the stored maximum is empty, as on an empty table. These column
                    ' lookups take no connection string, unlike the read above.
                    Dim nmFieldInfo As DataColumn
                    Select Case dataBaseTyp
                        Case eDataBaseTyp.MDB
                            nmFieldInfo = oMDB.CommaSeparatedList.GetColumnInfo(tblNm, fldNm)
                        Case eDataBaseTyp.SQLServer
                            nmFieldInfo = oSQL.CommaSeparatedList.GetColumnInfo(tblNm, fldNm)
                        Case eDataBaseTyp.MySQL
                            nmFieldInfo = oMySQL.CommaSeparatedList.GetColumnInfo(tblNm, fldNm)
                        ' Any other database type uses the MDB column lookup.
                        Case Else
                            nmFieldInfo = oMDB.CommaSeparatedList.GetColumnInfo(tblNm, fldNm)
                    End Select
                    nLen = nmFieldInfo.MaxLength
                End If
            End If

            Dim increasedID As Integer = 0
            ' increasedID is the number oLIB.Strings.ToDigit reads from mxCode, plus increment. If
            ' that number is 10 and increment is 1, it is 11.
            increasedID = oLIB.Strings.ToDigit(mxCode) + increment

            ' The ceiling is nines across the width left after the prefix. For nLen 6 and cPreFix
            ' "EXA" it is "999", so 999. Going past it only shows a warning, and the code is still
            ' built and returned.
            Dim maxAllowedNmInt As Integer = Val(oLIB.Strings.Replicate("9", nLen - cPreFix.Length))
            If increasedID > maxAllowedNmInt Then
                MessageBox.Show("Warning! You have already reached to the maximum valid ID.")
            End If

            ' With a stored maximum, the leading characters of mxCode are kept, prefix included,
            ' and only the tail is overwritten. So cPreFix is not used on this path. For mxCode
            ' "EXA010", nLen 6 and increasedID 11, Substring(0, 4) gives "EXA0" and the result is
            ' "EXA011". The digits of increasedID must not outnumber nLen, otherwise the Substring
            ' length goes negative and it throws.
            If mxCode.Length > 0 Then
                mxCode = mxCode.Substring(0, nLen - increasedID.ToString.Trim.Length) & increasedID.ToString.Trim
            Else
                ' Without a stored maximum, the number is padded to nLen and cPreFix is applied.
                mxCode = oLIB.Strings.ToPaddedID(increasedID, nLen, cPreFix, "0")
            End If

            Return mxCode
        End Function

        ''' <summary>
        ''' It returns a NEW ID/Code of the passed table and fields (of eConnString type). It gets maximum and adds 1 (if no increment value is passed) with that maximum ID/Code. By default the behavior of the ID/Code is string value.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="eConString">Passed connection string type to connect with database.</param>
        ''' <param name="cPreFix">Optional - Pre-text with the padded ID.</param>
        ''' <param name="increment">Optional - Value to add with the found maximum ID/Code. Default is 1.</param>
        ''' <returns>It returns a New padded ID. If connection fails/create an error then it return null or blank.</returns>
        Public Shared Function CharsNewPaded(ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal eConString As eConnString, Optional ByVal cPreFix As String = "", Optional ByVal increment As Integer = 1) As String
            Return CharsNewPaded(dataBaseTyp, tblNm, fldNm, oLIB.GetConnString(eConString), cPreFix, increment)
        End Function
        ''' <summary>
        ''' It returns a NEW ID/Code of the passed business table and fields (of business database connection). The database type will be taken from Master tab of the settings form. It gets maximum and adds 1 (if no increment value is passed) with that maximum ID/Code. By default the behavior of the ID/Code is string value.
        ''' </summary>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="cPreFix">Optional - Pre-text with the padded ID.</param>
        ''' <param name="increment">Optional - Value to add with the found maximum ID/Code. Default is 1.</param>
        ''' <returns>It returns a New padded ID. If connection fails/create an error then it return null or blank.</returns>
        Public Shared Function CharsNewPaded(ByVal tblNm As String, ByVal fldNm As String, Optional ByVal cPreFix As String = "", Optional ByVal increment As Integer = 1) As String
            Return CharsNewPaded(BusinessData.Master.DataBaseType, tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData), cPreFix, increment)
        End Function

        ''' <summary>
        ''' Gets the maximum ID/Code for the passed table and the field. By default, it is set integer value to return.
        ''' </summary>
        ''' <param name="dataBaseTyp">Passed database type.</param>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="connString">Passed connection string to connect with database.</param>
        ''' <returns>It returns the maximum ID/Code if found. If not found or something wrong then it returns 0.</returns>
        Public Shared Function [Int](ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal connString As String) As Integer
            Select Case dataBaseTyp
                Case eDataBaseTyp.MDB
                    ' Val reads only leading digits, so "010" gives 10 but a code that starts with
                    ' letters gives 0. The Double from Val is converted to Integer on return.
                    Return Val(oMDB.Run.GetValue("SELECT MAX(" & fldNm & ") FROM " & tblNm, connString).ToString)
                Case eDataBaseTyp.SQLServer
                    Return Val(oSQL.Run.GetValue("SELECT MAX(" & fldNm & ") FROM " & tblNm, connString).ToString)
                Case eDataBaseTyp.MySQL
                    Return Val(oMySQL.Run.GetValue("SELECT MAX(" & fldNm & ") FROM " & tblNm, connString).ToString)
            End Select
            ' Returned for a database type outside the three cases.
            Return 0
        End Function

        Public Shared Function [Int](ByVal dataBaseTyp As eDataBaseTyp, ByVal tblNm As String, ByVal fldNm As String, ByVal eConString As eConnString) As Integer
            Return [Int](dataBaseTyp, tblNm, fldNm, oLIB.GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Gets the maximum ID/Code for table and fields to be passed from application default database like the connection is your Master Connection. Also the database type will be taken from Master tab in settings form. It returns integer value to return.
        ''' </summary>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <returns>It returns the maximum ID/Code if found. If not found or something wrong then it returns 0.</returns>
        Public Shared Function [Int](ByVal tblNm As String, ByVal fldNm As String) As Integer
            Return [Int](BusinessData.Master.DataBaseType, tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function

        ''' <summary>
        ''' It returns a NEW numerical ID/Code for the passed business table and fields (of business database connection). The database type will be taken from Master tab of the settings form. It gets numeric maximum and adds 1 (if not passed increment value) with that maximum ID/Code.
        ''' </summary>
        ''' <param name="tblNm">Passed table name.</param>
        ''' <param name="fldNm">Passed field name.</param>
        ''' <param name="increment">Optional - Value to add with the found maximum ID/Code. Default is 1.</param>
        ''' <returns>It returns a Numeric New padded ID. If connection fails/create an error then it return 0.</returns>
        Public Shared Function IntNew(ByVal tblNm As String, ByVal fldNm As String, Optional ByVal increment As Integer = 1) As Integer
            ' No row is inserted. The increment is added to the maximum, so when GetMax.Int
            ' returns 0 the result is the increment itself.
            Return GetMax.Int(tblNm, fldNm) + increment
        End Function
    End Class
End Namespace
