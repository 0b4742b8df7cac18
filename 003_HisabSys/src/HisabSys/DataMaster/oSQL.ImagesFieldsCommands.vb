' Wraps SqlClient access to a SQL Server database for the rest of the program. Paramertic runs a
' stored procedure for one value, Images writes, clears and reads bitmap columns,
' CommaSeparatedList reads column schema and hands field and value list building to FieldListAll,
' and Run executes statements built here or by ScriptsAll and Scripts. Most methods are overload
' chains: an eConnString goes through GetConnString to a connection string, and the overloads
' without one fall back to DataConnectionString, BussinessOrData or
' BusinessData.Master.Data.ConnString. Failures are caught, shown in a message box, and reported
' through return values such as 0, -1, Nothing or NONQUERY_FAIL.
Imports System.Data.SqlClient
Imports HisabSys.SystemData
Imports System.Globalization
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Reflection
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster

Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    Partial Public NotInheritable Class Paramertic
        ''' <summary>
        ''' Runs procNm as a stored procedure on its own connection and returns the first column of
        ''' the first row, or Nothing when the connection does not open or an exception is caught
        ''' and shown.
        ''' </summary>
        Public Shared Function Scalar(ByVal procNm As String,
                                        ByVal connString As String,
                                        ByVal params As List(Of SqlParameter),
                                        Optional ByVal timOut As Int32 = -100) As Object
            ' Stays Nothing unless ExecuteScalar runs, so a caller must test for Nothing before
            ' using the result.
            Dim fRetVal As Object = Nothing

            Try
                Using oConn As New SqlConnection(connString)
                    Dim cmd As New SqlCommand
                    cmd.Connection = oConn
                    cmd.CommandText = procNm
                    cmd.CommandType = CommandType.StoredProcedure

                    With cmd
                    End With
                    Dim j As Int32

                    ' Each SqlParameter is attached to this command's collection, and ADO.NET
                    ' refuses a parameter that already belongs to another command, so a caller
                    ' must build a fresh list for each call; a Nothing list throws here and lands
                    ' in the Catch.
                    If params.Count > 0 Then
                        For j = 0 To params.Count - 1
                            cmd.Parameters.Add(params(j))
                        Next
                    End If
                    ' Execution happens only when OpenThisConnection reports success, which leaves
                    ' fRetVal as Nothing otherwise.
                    If oSQL.OpenThisConnection(oConn) Then
                        ' Passing NONQUERY_FAIL as timOut keeps the command's default timeout; any
                        ' other value is used as the timeout in seconds.
                        If timOut <> NONQUERY_FAIL Then
                            cmd.CommandTimeout = timOut
                        End If
                        fRetVal = cmd.ExecuteScalar
                        If fRetVal <> NONQUERY_FAIL Then

                        End If
                        oConn.Close()
                    End If
                    MessageBox.Show(fRetVal.ToString)
                    oSQL.CloseThisConnection(oConn)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message, "oSQL.ExecuteScalar()")
            Finally
            End Try
            Return fRetVal
        End Function

    End Class
    ''' <summary>
    ''' Stores, clears and reads a single image column in a table whose name and column name are
    ''' spliced into the SQL text, while the image bytes travel as a parameter.
    ''' </summary>
    Public Class Images
#Region "Insert"
        ''' <summary>
        ''' Resolves the connection enum to a string and forwards to the string overload.
        ''' </summary>
        Public Shared Function Insert(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal eConString As eConnString) As Int32
            Return Insert(ImgFile, tblNm, imgField, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Loads the image from disk and hands it to the Bitmap overload, returning its row count,
        ''' or 0 when no path comes back.
        ''' </summary>
        Public Shared Function Insert(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            Dim oImg As System.Drawing.Bitmap = Nothing
            Dim cImg As String
            ' Whatever path GetPicPATH yields decides whether anything happens: an empty string
            ' skips the load and the method returns 0; a Nothing result throws on .Length.
            cImg = ZENVAREX.Images.GetPicPATH(ImgFile)
            If cImg.Length > 0 Then
                oImg = New Bitmap(cImg)
                ' The Using disposes the loaded bitmap as soon as the insert returns, which
                ' releases the file it was read from.
                Using oImg
                    fRetVAl = Images.Insert(oImg, tblNm, imgField, connString)
                End Using
            End If
            Return fRetVAl
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function Insert(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String) As Int32
            Return Images.Insert(ImgFile, tblNm, imgField, DataConnectionString)
        End Function
        Public Shared Function Insert(ByVal myImg As System.Drawing.Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal eConString As eConnString) As Int32
            Return Insert(myImg, tblNm, imgField, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Inserts one new row holding only the image column; returns the rows affected (1 on
        ''' success), or 0 when myImg is Nothing or the insert fails.
        ''' </summary>
        Public Shared Function Insert(ByVal myImg As System.Drawing.Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            If Not IsNothing(myImg) Then
                Using oConn As New SqlConnection(connString)
                    Dim sql As String
                    ' For tblNm "Items" and imgField "Pic" this yields "INSERT INTO Items (Pic)
                    ' VALUES(@Pic)", so the parameter name must be derived from the same imgField
                    ' text.
                    sql = "INSERT INTO " & tblNm & " (" & imgField & ") VALUES(@" & imgField & ")"
                    Dim cmd As New SqlCommand(sql, oConn)
                    Try
                        With oConn
                            .Open()
                            ' The parameter is typed as SqlDbType.Image so the byte array from
                            ' BmpToByte is sent as binary data.
                            Dim parameter As New SqlParameter("@" & imgField, SqlDbType.Image)
                            parameter.Value = ZENVAREX.Images.BmpToByte(myImg)
                            cmd.Parameters.Add(parameter)

                            fRetVAl = cmd.ExecuteNonQuery()
                            .Close()
                        End With
                    Catch ex As Exception
                        ' On failure the SQL text goes to copyToClip so it can be pasted and
                        ' inspected; the parameter value is not part of that text.
                        MessageBox.Show(ex.Message & vbCr & "SQL clip avaialable.", "oMDB,Images.Insert()")
                        copyToClip(sql)
                    End Try
                End Using
            End If
            Return fRetVAl
        End Function
        Public Shared Function Insert(ByVal myImg As System.Drawing.Bitmap, ByVal tblNm As String, ByVal imgField As String) As Int32
            Return Images.Insert(myImg, tblNm, imgField, DataConnectionString)
        End Function
#End Region
#Region "Update"
        ''' <summary>
        ''' Resolves the connection enum and forwards to the file path Update overload.
        ''' </summary>
        Public Shared Function Update(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Int32
            Return Update(ImgFile, tblNm, imgField, cWhere, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Loads the image file and replaces the column value in the rows cWhere selects; returns 0
        ''' when no path comes back.
        ''' </summary>
        Public Shared Function Update(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            Dim oImg As System.Drawing.Bitmap = Nothing
            Dim cImg As String
            cImg = ZENVAREX.Images.GetPicPATH(ImgFile)
            If cImg.Length > 0 Then
                oImg = New Bitmap(cImg)
                ' Disposes the bitmap after the update so the source file is not held open.
                Using oImg
                    fRetVAl = Images.Update(oImg, tblNm, imgField, cWhere, connString)
                End Using
            End If
            Return fRetVAl
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function Update(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As Int32
            Return Images.Update(ImgFile, tblNm, imgField, cWhere, DataConnectionString)
        End Function
        Public Shared Function Update(ByVal myImg As System.Drawing.Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Int32
            Return Update(myImg, tblNm, imgField, cWhere, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Writes the bitmap bytes into imgField for the rows matching cWhere and returns the rows
        ''' affected, or 0 on a Nothing image or a caught error.
        ''' </summary>
        Public Shared Function Update(ByVal myImg As System.Drawing.Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            If Not IsNothing(myImg) Then
                Using oConn As New SqlConnection(connString)
                    Dim sql As String
                    ' With cWhere "ID=5" this builds "UPDATE Items SET Pic = @Pic WHERE ID=5"; an
                    ' empty cWhere omits the WHERE and updates every row, and a Nothing cWhere
                    ' throws here, before the Try, so the exception reaches the caller.
                    sql = "UPDATE " & tblNm & " SET " & imgField & " = @" & imgField & IIf(cWhere.Length > 0, " WHERE ", "") & cWhere
                    Dim cmd As New SqlCommand(sql, oConn)
                    Try
                        With oConn
                            .Open()
                            Dim parameter As New SqlParameter("@" & imgField, SqlDbType.Image)
                            parameter.Value = ZENVAREX.Images.BmpToByte(myImg)
                            cmd.Parameters.Add(parameter)

                            fRetVAl = cmd.ExecuteNonQuery()
                            .Close()
                        End With
                    Catch ex As Exception
                        MessageBox.Show(ex.Message & vbCr & "SQL clip avaialable.", "oMDB.runNonQueryCommand()")
                        copyToClip(sql)
                    End Try
                End Using
            End If
            Return fRetVAl
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function Update(ByVal myImg As System.Drawing.Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As Int32
            Return Images.Update(myImg, tblNm, imgField, cWhere, DataConnectionString)
        End Function
#End Region
#Region "Remove"
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function Remove(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Int32
            Return Remove(tblNm, imgField, cWhere, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Sets imgField to NULL in the rows matching cWhere and returns the rows affected, or 0 on
        ''' failure; no parameters are needed because no image data is sent.
        ''' </summary>
        Public Shared Function Remove(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            Using oConn As New SqlConnection(connString)
                Dim sql As String
                ' An empty cWhere drops the WHERE, so every row's image is cleared; cWhere is
                ' expected without the WHERE keyword.
                sql = "UPDATE " & tblNm & " SET " & imgField & " = null" & IIf(cWhere.Length > 0, " WHERE ", "") & cWhere
                Dim cmd As New SqlCommand(sql, oConn)
                Try
                    With oConn
                        .Open()
                        fRetVAl = cmd.ExecuteNonQuery()
                        .Close()
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbCr & "SQL clip avaialable.", "oMDB,Images.Remove()")
                    copyToClip(sql)
                End Try
            End Using

            Return fRetVAl
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function Remove(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As Int32
            Return Images.Remove(tblNm, imgField, cWhere, DataConnectionString)

        End Function
#End Region
#Region "Retrieve/Read"
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function Retrieve(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As System.Drawing.Bitmap
            Return Retrieve(tblNm, imgField, cWhere, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Reads the image column from the first row the query returns and rebuilds it as a Bitmap;
        ''' returns Nothing when there is no row, the stored bytes are unreadable or the query
        ''' fails.
        ''' </summary>
        Public Shared Function Retrieve(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As System.Drawing.Bitmap
            ' Assigning the function name sets the default result, so every early exit through the
            ' Catch returns Nothing.
            Retrieve = Nothing

            Dim arrImg() As Byte
            Using oConn As New SqlConnection(connString)

                Dim sql As String
                sql = "SELECT " & imgField & " FROM " & tblNm & IIf(cWhere.Length > 0, " WHERE ", "") & cWhere
                Dim cmd As New SqlCommand(sql, oConn)

                Try
                    With oConn
                        .Open()
                        ' ExecuteScalar gives Nothing when no row matches, which skips the decode;
                        ' a NULL column comes back as DBNull, whose cast to Byte() throws and is
                        ' handled by the Catch.
                        arrImg = CType(cmd.ExecuteScalar, Byte())

                        If Not arrImg Is Nothing Then
                            Using oStream As New System.IO.MemoryStream(arrImg, 0, arrImg.Length)
                                'Write the stream of byte to the image
                                oStream.Write(arrImg, 0, arrImg.Length)
                                'Return the image
                                oStream.Position = 0
                                ' Image.FromStream needs its stream for the image's lifetime, so
                                ' the image is copied into a new Bitmap before both the image and
                                ' the stream are disposed.
                                Using img As Image = Image.FromStream(oStream, True)
                                    Retrieve = New Bitmap(img)
                                End Using
                            End Using
                        End If
                        .Close()
                    End With
                Catch ex As Exception
                    ' Errors are shown and the SQL copied only when SystemData.Master.z_user is
                    ' set; otherwise the failure is silent and the caller just sees Nothing.
                    If SystemData.Master.z_user Then
                        MessageBox.Show(ex.Message & vbCr & "SQL clip avaialable.", "oMDB,Images.Retrieve()")
                        copyToClip(sql)
                    End If
                End Try
            End Using

        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function Retrieve(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As System.Drawing.Bitmap
            Return Retrieve(tblNm, imgField, cWhere, DataConnectionString)
        End Function
#End Region
    End Class
    ''' <summary>
    ''' Looks up column schema for a table by a case-insensitive partial name match, and passes
    ''' field and value list building to FieldListAll for SQL Server.
    ''' </summary>
    Public NotInheritable Class CommaSeparatedList

        ''' <summary>
        ''' Returns the first column whose name contains fldNm, ignoring case, in the table's column
        ''' order; for fldNm "name" and columns CustName, Name it returns CustName.
        ''' </summary>
        Public Shared Function GetThisColumnInfo(ByVal tbName As String, ByVal fldNm As String, ByVal connString As String) As DataColumn
            GetThisColumnInfo = Nothing
            Dim oRSTX As DataColumnCollection
            oRSTX = GetAllColumn(tbName, connString)
            If Not oRSTX Is Nothing Then
                For Each oRSCX As DataColumn In oRSTX
                    If oRSCX.ColumnName.ToString.ToLower.Contains(fldNm.ToLower) Then
                        GetThisColumnInfo = oRSCX
                        Exit For
                    End If
                Next
            End If
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function GetThisColumnInfo(ByVal tbName As String, ByVal fldNm As String, ByVal eConString As eConnString) As DataColumn
            Return GetThisColumnInfo(tbName, fldNm, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Uses the BussinessOrData connection as the default.
        ''' </summary>
        Public Shared Function GetThisColumnInfo(ByVal tbName As String, ByVal fldNm As String) As DataColumn
            Return GetThisColumnInfo(tbName, fldNm, eConnString.BussinessOrData)
        End Function

        ''' <summary>
        ''' Answers whether any column name contains fldNm, ignoring case, by the same partial match
        ''' as GetThisColumnInfo; an empty fldNm matches the first column of any table with columns.
        ''' </summary>
        Public Shared Function IsColumnPresent(ByVal tbName As String, ByVal fldNm As String, ByVal connString As String) As Boolean
            Dim oeRSCX As DataColumn = Nothing
            Dim oRSTX As DataColumnCollection = Nothing
            oRSTX = GetAllColumn(tbName, connString)
            If Not oRSTX Is Nothing Then
                For Each oRSCX As DataColumn In oRSTX
                    If oRSCX.ColumnName.ToString.ToLower.Contains(fldNm.ToLower) Then
                        oeRSCX = oRSCX
                        Exit For
                    End If
                Next oRSCX
            End If

            Return Not oeRSCX Is Nothing
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function IsColumnPresent(ByVal tbName As String, ByVal fldNm As String, ByVal eConString As eConnString) As Boolean
            Return IsColumnPresent(tbName, fldNm, GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Uses the BussinessOrData connection as the default.
        ''' </summary>
        Public Shared Function IsColumnPresent(ByVal tbName As String, ByVal fldNm As String) As Boolean
            Return IsColumnPresent(tbName, fldNm, eConnString.BussinessOrData)
        End Function
        ''' <summary>
        ''' Reads the table's column schema without fetching data and returns the DataTable's column
        ''' collection, or Nothing when tbName is empty or Nothing.
        ''' </summary>
        Public Shared Function GetAllColumn(ByVal tbName As String, ByVal connString As String) As DataColumnCollection
            GetAllColumn = Nothing
            ' The result was just set to Nothing, so only the table-name test decides; in VB an
            ' empty string equals vbNullString, so both "" and Nothing return early.
            If Not GetAllColumn Is Nothing Or tbName = vbNullString Then
                Return GetAllColumn
            Else
                Dim sql As String = "SELECT * FROM " & tbName
                ' This second assignment replaces the first, so the query actually sent is the TOP
                ' 1 form.
                sql = "SELECT TOP 1 * FROM " & tbName
                Dim oConn As SqlClient.SqlConnection = getNewConnection(connString)

                Dim oDA As New SqlClient.SqlDataAdapter
                oDA.SelectCommand = New SqlClient.SqlCommand(sql, oConn)
                Dim oDT As New DataTable
                oDT.Locale = CultureInfo.InvariantCulture
                ' FillSchema with SchemaType.Source loads column names, types and keys as the
                ' server describes them and adds no rows; the adapter opens a closed connection
                ' for the call and closes it again.
                oDA.FillSchema(oDT, SchemaType.Source)
                GetAllColumn = oDT.Columns
                Return GetAllColumn

            End If
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function GetAllColumn(ByVal tbName As String, ByVal eConString As eConnString) As DataColumnCollection
            Return GetAllColumn(tbName, GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Uses the BussinessOrData connection as the default.
        ''' </summary>
        Public Shared Function GetAllColumn(ByVal tbName As String) As DataColumnCollection
            Return GetAllColumn(tbName, eConnString.BussinessOrData)
        End Function

        ''' <summary>
        ''' Returns a column collection trimmed to the first column whose name contains fldNm
        ''' (ignoring case), or an empty collection when none matches, or Nothing for an empty table
        ''' name.
        ''' </summary>
        Public Shared Function getColumn(ByVal tbName As String,
                                             ByVal fldNm As String,
                                             ByVal connString As String) As DataColumnCollection
            getColumn = Nothing
            Dim oeRSCX As DataColumn
            ' The result is Nothing at this point, so only an empty or Nothing tbName takes the
            ' early return.
            If Not getColumn Is Nothing Or tbName = vbNullString Then
                Return getColumn
            Else
                oeRSCX = Nothing
                getColumn = GetAllColumn(tbName, connString)
                If Not getColumn Is Nothing Then
                    For Each oRSCX As DataColumn In getColumn
                        If oRSCX.ColumnName.ToString.ToLower.Contains(fldNm.ToLower) Then
                            oeRSCX = oRSCX
                            Exit For
                        End If
                    Next oRSCX
                    ' Clearing removes every column from the schema table, and the matched column,
                    ' now detached, is added back, leaving a collection of zero or one column.
                    getColumn.Clear()
                    If Not oeRSCX Is Nothing Then
                        getColumn.Add(oeRSCX)
                    End If
                End If
                Return getColumn
            End If
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function getColumn(ByVal tbName As String,
                                         ByVal fldNm As String,
                                         ByVal eConString As eConnString) As DataColumnCollection
            Return getColumn(tbName, fldNm, GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Uses the BussinessOrData connection as the default.
        ''' </summary>
        Public Shared Function getColumn(ByVal tbName As String,
                                         ByVal fldNm As String) As DataColumnCollection
            Return getColumn(tbName, fldNm, eConnString.BussinessOrData)
        End Function
        ''' <summary>
        ''' Returns the single column getColumn kept for fldNm, or Nothing when the table name is
        ''' empty or no column name contains fldNm.
        ''' </summary>
        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String, ByVal connString As String) As DataColumn
            GetColumnInfo = Nothing
            Dim oRSTX As DataColumnCollection
            oRSTX = getColumn(tbName, fldNm, connString)
            If Not oRSTX Is Nothing Then
                ' getColumn leaves at most one column, so this branch returns it directly; with
                ' zero columns the loop below finds nothing and the result stays Nothing.
                If oRSTX.Count = 1 Then
                    GetColumnInfo = oRSTX.Item(0)
                Else
                    For Each oRSCX As DataColumn In oRSTX
                        If oRSCX.ColumnName.ToString.ToLower.Contains(fldNm.ToLower) Then
                            GetColumnInfo = oRSCX
                            Exit For
                        End If
                    Next
                End If
            End If
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String, ByVal eConString As eConnString) As DataColumn
            Return GetColumnInfo(tbName, fldNm, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Uses the BussinessOrData connection as the default.
        ''' </summary>
        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String) As DataColumn
            Return GetColumnInfo(tbName, fldNm, eConnString.BussinessOrData)
        End Function

        ''' <summary>
        ''' Builds the table's field list through FieldListAll for SQL Server; bExluTimestmp
        ''' defaults to True, the setting named for leaving out timestamp columns.
        ''' </summary>
        Public Shared Function ListOfFields(ByVal tblNm As String,
                                            ByVal conString As String,
                                            Optional ByVal bExluTimestmp As Boolean = True) As String
            Return FieldListAll.ListOfFields(tblNm, conString, eDataBaseTyp.SQLServer, bExluTimestmp)
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function ListOfFields(ByVal tblNm As String,
                                            ByVal eConString As eConnString,
                                            Optional ByVal bExluTimestmp As Boolean = True) As String
            Return ListOfFields(tblNm, GetConnString(eConString), bExluTimestmp)
        End Function

        ''' <summary>
        ''' Uses the BussinessOrData connection and passes the timestamp flag through.
        ''' </summary>
        Public Shared Function ListOfFields(ByVal tblNm As String, Optional ByVal bExluTimestmp As Boolean = True) As String
            Return ListOfFields(tblNm, GetConnString(eConnString.BussinessOrData), bExluTimestmp)
        End Function

        ''' <summary>
        ''' Builds the field list from a BindingSource instead of a table name, limited by
        ''' FldListInclude.
        ''' </summary>
        Public Shared Function ListOfFields(ByVal oBS As BindingSource, ByVal FldListInclude As String, Optional ByVal bExluTimestmp As Boolean = True) As String
            Return FieldListAll.ListOfFields(oBS, FldListInclude, bExluTimestmp)
        End Function
#Region "Get Valueslist"
        ''' <summary>
        ''' Orders the fields of the bound data for SQL Server, with both trailing flags passed as
        ''' False; InsertCommand uses the result as its column list.
        ''' </summary>
        Public Shared Function OrderingOfFields(ByVal oBS As BindingSource, ByVal FldListInclude As String) As String
            Return FieldListAll.OrderingOfFields(oBS, FldListInclude, eDataBaseTyp.SQLServer, False, False)
        End Function

        ''' <summary>
        ''' An empty include list is passed, leaving FieldListAll to choose the fields from the
        ''' bound data alone.
        ''' </summary>
        Public Shared Function OrderingOfFields(ByVal oBS As BindingSource) As String
            Return OrderingOfFields(oBS, "")
        End Function

        ''' <summary>
        ''' Builds the values list matching a field list from the current data of oBS; bExclude is
        ''' passed on to FieldListAll with the include list.
        ''' </summary>
        Public Shared Function ValesUsingBS(ByVal oBS As BindingSource, ByVal FldListInclude As String, ByVal bExclude As Boolean) As String
            Return FieldListAll.ValesUsingBS(oBS, FldListInclude, bExclude, eDataBaseTyp.SQLServer)

        End Function
        ''' <summary>
        ''' Defaults to an empty include list and, through the next overload, bExclude False.
        ''' </summary>
        Public Shared Function ValesUsingBS(ByVal oBS As BindingSource) As String
            Return ValesUsingBS(oBS, "")
        End Function
        ''' <summary>
        ''' Forwards with bExclude False.
        ''' </summary>
        Public Shared Function ValesUsingBS(ByVal oBS As BindingSource, ByVal FldListInclude As String) As String
            Return ValesUsingBS(oBS, FldListInclude, False)
        End Function

        ''' <summary>
        ''' Builds a SET list from the bound data for SQL Server, with bExclude defaulting to False.
        ''' </summary>
        Public Shared Function SetValesUsingBS(ByVal oBS As BindingSource, ByVal FldListInclude As String, Optional ByVal bExclude As Boolean = False) As String
            Return FieldListAll.SetValesUsingBS(oBS, FldListInclude, bExclude, eDataBaseTyp.SQLServer)
        End Function
        ''' <summary>
        ''' Forwards with an empty include list and bExclude False.
        ''' </summary>
        Public Shared Function SetValesUsingBS(ByVal oBS As BindingSource) As String
            Return SetValesUsingBS(oBS, "", False)
        End Function
#End Region
    End Class
    Partial Public NotInheritable Class Run
        ''' <summary>
        ''' Runs the SQL on the BussinessOrData connection, passing the timeout through.
        ''' </summary>
        Public Shared Function NonQuery(ByVal sql As String, Optional ByVal timOut As Int32 = -100) As Int32
            Return NonQuery(sql, GetConnString(eConnString.BussinessOrData), timOut)
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function NonQuery(ByVal sql As String, ByVal eConString As eConnString, Optional ByVal timOut As Int32 = -100) As Int32
            Return NonQuery(sql, GetConnString(eConString), timOut)
        End Function
        ''' <summary>
        ''' Executes one statement on its own connection and returns the rows affected, or
        ''' NONQUERY_FAIL when anything throws; the many wrapper methods below route through here.
        ''' </summary>
        Public Shared Function NonQuery(ByVal sql As String, ByVal connString As String, Optional ByVal timOut As Int32 = -100) As Int32
            ' Starting at NONQUERY_FAIL means an exception leaves that value as the result, so
            ' callers test for it rather than catching.
            Dim fRetVAl As Int32 = NONQUERY_FAIL
            Using oConn As New SqlConnection(connString)
                Dim cmd As New SqlCommand(sql, oConn)
                Try
                    With oConn
                        .Open()
                        ' A timOut equal to NONQUERY_FAIL keeps the command's default timeout,
                        ' which is how the wrappers below request the default.
                        If timOut <> NONQUERY_FAIL Then
                            cmd.CommandTimeout = timOut
                        End If
                        fRetVAl = cmd.ExecuteNonQuery()
                        .Close()
                    End With
                Catch ex As Exception
                    ' The SQL is copied before the message box appears, so it is ready to paste
                    ' once the message is dismissed, and MyError.Show then reports the exception
                    ' as well.
                    copyToClip(sql)
                    MessageBox.Show(ex.Message & vbCr & "SQL clip avaialable.", "oSQL.Run.NonQuery()")
                    MyError.Show(ex, True)

                End Try
            End Using
            Return fRetVAl
        End Function
        ''' <summary>
        ''' Runs an insert on the caller's connection and returns the identity value SQL Server last
        ''' generated in that session, or 0 when the insert or the identity read fails.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String, ByVal oConn As System.Data.SqlClient.SqlConnection) As Int32
            Dim fRetVal As Int32 = 0
                Dim cmd As New System.Data.SqlClient.SqlCommand(sql, oConn)
                Dim cConnState As ConnectionState = Nothing
                Try
                    With oConn
                        ' The original state is kept so the method closes the connection only if
                        ' it opened it, leaving a caller's already open connection open.
                        cConnState = .State
                        If Not .State = ConnectionState.Open Then
                            .Open()
                        End If
                        cmd.ExecuteNonQuery()

                        ' @@IDENTITY is scoped to the session, so it has to be read on the same
                        ' connection as the insert; it returns the last identity produced in that
                        ' session in any scope.
                        Dim cmd2 As New SqlCommand("SELECT @@IDENTITY", oConn)
                        Dim sequence As Integer = Nothing
                        ' When the session has produced no identity the scalar is DBNull, the cast
                        ' to Integer throws, and the Catch leaves the result at 0.
                        sequence = CType(cmd2.ExecuteScalar, Integer)
                        fRetVal = sequence

                        If cConnState = ConnectionState.Closed Then .Close()
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "oSQL.Run.InsertAndGetNewAutoID()")

                Finally
                    If cConnState = ConnectionState.Closed Then
                        ' The state enum converts to Boolean as False only for Closed, so any
                        ' other state triggers the close.
                        If oConn.State Then
                            oConn.Close()
                        End If
                    End If
                End Try
            Return fRetVal
        End Function
        ''' <summary>
        ''' Builds the INSERT through ScriptsAll from a table name, field list and value list, then
        ''' runs it on the supplied connection.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String,
                                                     ByVal fldList As String,
                                                     ByVal valueList As String,
                                                     ByVal oConn As SqlConnection) As Int32
            Dim sql As String = ScriptsAll.InsertCommand(tblNm, fldList, valueList)
            Return InsertAndGetNewAutoID(sql, oConn)
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String,
                                                     ByVal fldList As String,
                                                     ByVal valueList As String,
                                                     ByVal eConString As eConnString) As Int32
            Return InsertAndGetNewAutoID(tblNm, fldList, valueList, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Returns -1 without touching the database when connString is empty; a Nothing connString
        ''' throws on .Length.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String,
                                                     ByVal fldList As String,
                                                     ByVal valueList As String,
                                                     ByVal connString As String) As Int32
            If connString.Length > 0 Then
                Dim sql As String = ScriptsAll.InsertCommand(tblNm, fldList, valueList)
                Return InsertAndGetNewAutoID(sql, connString)
            Else
                Return -1
            End If

        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String, ByVal eConString As eConnString) As Int32
            Return InsertAndGetNewAutoID(sql, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Opens a connection just for this insert; because it starts closed, the inner overload
        ''' opens and closes it, and the Using disposes it after the identity is returned.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String, ByVal connString As String) As Int32
            Using oConn As New SqlConnection(connString)
                Return InsertAndGetNewAutoID(sql, oConn)
            End Using
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal sql As String) As Int32
            Return InsertAndGetNewAutoID(sql, DataConnectionString)
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function InsertAndGetNewAutoID(ByVal tblNm As String, ByVal fldList As String, ByVal valueList As String) As Int32
            Return InsertAndGetNewAutoID(tblNm, fldList, valueList, DataConnectionString)
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function ReSeedTable(ByVal tblNm As String, ByVal eConString As eConnString, Optional ByVal reSeedVal As Int32 = 0) As Int32
            Return ReSeedTable(tblNm, GetConnString(eConString), reSeedVal)
        End Function

        ''' <summary>
        ''' Runs the reseed script from Scripts.ReSeedTable through DDL.Run and reports success as
        ''' an integer.
        ''' </summary>
        Public Shared Function ReSeedTable(ByVal tblNm As String, ByVal connString As String, Optional ByVal reSeedVal As Int32 = 0) As Int32
            Dim sql As String = Scripts.ReSeedTable(tblNm, reSeedVal)
            ' The comparison yields a Boolean and CType turns True into -1 and False into 0, so a
            ' success returns -1 and a NONQUERY_FAIL result from DDL.Run returns 0.
            Return CType(CType(DDL.Run(sql, connString, NONQUERY_FAIL), Int32) <> NONQUERY_FAIL, Int32)
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal tblNm As String, ByVal fldList As String, ByVal valueList As String, ByVal eConString As eConnString) As Int32
            Return InsertCommand(tblNm, fldList, valueList, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Builds the INSERT through ScriptsAll and runs it with the default timeout; returns rows
        ''' affected or NONQUERY_FAIL.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal tblNm As String, ByVal fldList As String, ByVal valueList As String, ByVal connString As String) As Int32
            Dim sql As String = ScriptsAll.InsertCommand(tblNm, fldList, valueList)
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal tblNm As String, ByVal fldList As String, ByVal valueList As String) As Int32
            Return InsertCommand(tblNm, fldList, valueList, DataConnectionString)
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal sql As String, ByVal eConString As eConnString) As Int32
            Return InsertCommand(sql, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Runs ready-made insert SQL through NonQuery with the default timeout.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal sql As String, ByVal connString As String) As Int32
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal sql As String) As Int32
            Return InsertCommand(sql, DataConnectionString)
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal oBS As BindingSource, ByVal FldListInclude As String, ByVal eConString As eConnString) As Int32
            Return InsertCommand(oBS, FldListInclude, GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Inserts the current data of a BindingSource; returns 0 without touching the database
        ''' when oBS is empty or no field list can be built, otherwise the rows affected or
        ''' NONQUERY_FAIL.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal oBS As BindingSource, ByVal FldListInclude As String, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            ' A Nothing oBS throws here, since nothing tests it before Count is read.
            If oBS.Count > 0 Then
                If FldListInclude <> "" Then
                    ' The field list is re-ordered through OrderingOfFields so the values list
                    ' built next lines up with it column for column.
                    FldListInclude = CommaSeparatedList.OrderingOfFields(oBS, FldListInclude)
                Else
                    FldListInclude = CommaSeparatedList.OrderingOfFields(oBS)
                End If
                If FldListInclude <> "" Then
                    Dim cValueList1 As String = CommaSeparatedList.ValesUsingBS(oBS, FldListInclude)
                    ' The table name comes from DataSource.ToString, which for a DataTable is its
                    ' TableName, so the bound source must render as the target table's name.
                    fRetVAl = Run.InsertCommand(oBS.DataSource.ToString, FldListInclude, cValueList1, connString)
                End If
            End If
            Return fRetVAl
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal oBS As BindingSource, ByVal FldListInclude As String) As Int32
            Return InsertCommand(oBS, FldListInclude, DataConnectionString)
        End Function
        ''' <summary>
        ''' An empty include list lets OrderingOfFields pick the fields.
        ''' </summary>
        Public Shared Function InsertCommand(ByVal oBS As BindingSource) As Int32
            Return InsertCommand(oBS, "")
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal tblNm As String, ByVal setSql As String, ByVal cWhere As String, ByVal eConString As eConnString) As Int32
            Return UpdateCommand(tblNm, setSql, cWhere, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Builds the UPDATE through ScriptsAll from a table, a SET clause and a condition, then
        ''' runs it with the default timeout.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal tblNm As String, ByVal setSql As String, ByVal cWhere As String, ByVal connString As String) As Int32
            Dim sql As String = ScriptsAll.UpdateCommand(tblNm, setSql, cWhere)
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal tblNm As String, ByVal setSql As String, ByVal cWhere As String) As Int32
            Return UpdateCommand(tblNm, setSql, cWhere, DataConnectionString)
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal sql As String, ByVal eConString As eConnString) As Int32
            Return UpdateCommand(sql, GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Runs ready-made update SQL through NonQuery with the default timeout; returns rows
        ''' affected or NONQUERY_FAIL.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal sql As String, ByVal connString As String) As Int32
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal sql As String) As Int32
            Return UpdateCommand(sql, DataConnectionString)
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String, ByVal bExclude As Boolean, ByVal eConString As eConnString) As Int32
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, bExclude, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards with bExclude False.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String, ByVal eConString As eConnString) As Int32
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Updates from the current data of a BindingSource keyed on cKeyFld; returns 0 for an
        ''' empty source or when Scripts.UpdateCommand yields no SQL.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String, ByVal bExclude As Boolean, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            If oBS.Count > 0 Then
                Dim cUpdateCommand As String = ""
                ' The last argument is passed as an empty string; a blank script from here is what
                ' signals that there is nothing to update.
                cUpdateCommand = Scripts.UpdateCommand(oBS, cKeyFld, FldListInclude, bExclude, "")

                If cUpdateCommand.Length > 0 Then
                    fRetVAl = Run.UpdateCommand(cUpdateCommand, connString)
                End If
            End If
            Return fRetVAl
        End Function
        ''' <summary>
        ''' Forwards with bExclude False.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String, ByVal connString As String) As Int32
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, False, connString)
        End Function
        ''' <summary>
        ''' These BindingSource overloads default to BusinessData.Master.Data.ConnString rather than
        ''' DataConnectionString.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String, ByVal bExclude As Boolean) As Int32
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, bExclude, BusinessData.Master.Data.ConnString)
        End Function
        ''' <summary>
        ''' Forwards with bExclude False and the business data connection.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String) As Int32
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, False, BusinessData.Master.Data.ConnString)
        End Function
        ''' <summary>
        ''' Forwards with no include list, bExclude False and the business data connection.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String) As Int32
            Return UpdateCommand(oBS, cKeyFld, "", False, BusinessData.Master.Data.ConnString)
        End Function
        ''' <summary>
        ''' Lets Scripts.UpdateCommand work out the whole statement from the BindingSource alone,
        ''' then runs it on the business data connection.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource) As Int32
            Return UpdateCommand(Scripts.UpdateCommand(oBS), BusinessData.Master.Data.ConnString)
        End Function
#Region "Update with = keyfld"
        ''' <summary>
        ''' Uses the connection string stored in the binding source's extended properties and falls
        ''' back to the business data connection when none is stored.
        ''' </summary>
        Public Shared Function Update(ByVal oBS As BindingSource) As Int32
            Dim cConnString As String = Nothing
            cConnString = CStr(DExtendedProps.GetProperties(oBS, eDataTableExtendedProperties.ConnString))

            ' In VB a string compares equal to Nothing when it is Nothing or empty, so an empty
            ' stored value also falls back.
            If cConnString = Nothing Then
                cConnString = BusinessData.Master.Data.ConnString
            End If
            Return UpdateCommand(Scripts.UpdateCommand(oBS), cConnString)
        End Function
#End Region

        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal tblNm As String, ByVal cWhere As String, ByVal eConString As eConnString) As Int32
            Return DeleteCommand(tblNm, cWhere, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Builds the DELETE through ScriptsAll from a table and a condition and runs it with the
        ''' default timeout.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal tblNm As String, ByVal cWhere As String, ByVal connString As String) As Int32
            Dim sql As String = ScriptsAll.DeleteCommand(tblNm, cWhere)
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal sql As String, ByVal eConString As eConnString) As Int32
            Return DeleteCommand(sql, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Runs ready-made delete SQL through NonQuery; returns rows affected or NONQUERY_FAIL.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal sql As String, ByVal connString As String) As Int32
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        ''' <summary>
        ''' Uses DataConnectionString as the default connection.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal sql As String) As Int32
            Return DeleteCommand(sql, DataConnectionString)
        End Function
        ''' <summary>
        ''' Resolves the connection enum and forwards to the string overload.
        ''' </summary>
        Public Shared Function DeleteAllRows(ByVal oBS As BindingSource, ByVal eConString As eConnString) As Int32
            Return DeleteAllRows(oBS, GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Targets the table alias stored for the BindingSource rather than its DataSource, and
        ''' passes an empty condition to ScriptsAll.DeleteCommand.
        ''' </summary>
        Public Shared Function DeleteAllRows(ByVal oBS As BindingSource, ByVal connString As String) As Int32
            Dim fRetVAl As Int32 = 0
            Dim sql As String
            sql = ScriptsAll.DeleteCommand(DExtendedProps.GetTableAlias(oBS), "")
            fRetVAl = NonQuery(sql, connString, NONQUERY_FAIL)

            Return fRetVAl
        End Function

        ''' <summary>
        ''' Resolves the connection enum and forwards to the overload that takes a key field and a
        ''' connection string.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal eConString As eConnString) As Int32
            Return DeleteCommand(oBS, cKeyFld, GetConnString(eConString))
        End Function
    End Class
End Class
End Namespace
