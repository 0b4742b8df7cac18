' Stores, replaces, clears and reads back one image column of a table over ODBC, converting
' between Bitmap objects and the byte arrays held in the database. Each operation is a family of
' overloads. The eConnString form resolves a connection string through oLIB.GetConnString, the
' form with no connection falls back to oMySQL.DataConnectionString, and the file-path form loads
' a Bitmap from the path GetPicPATH returns. All of these end in the Bitmap form, which does the
' work on its own connection. On failure the workers return 0 or Nothing, showing the error and
' copying the SQL to the clipboard only when SystemData.Master.z_user is set.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
#Region "Images"
    Public Class Images
        Public Shared Function Insert(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal eConString As eConnString) As Integer
            Return Insert(ImgFile, tblNm, imgField, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Returns 0 without touching the database when GetPicPATH yields an empty path; otherwise
        ''' the result is the row count from the Bitmap overload.
        ''' </summary>
        Public Shared Function Insert(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal connString As String) As Integer


            Insert = 0
            Dim myImg As Bitmap = Nothing
            Dim imgPath As String = HisabSys.ZENVAREX.Images.GetPicPATH(ImgFile)

            If imgPath.Length > 0 Then
                myImg = New Bitmap(imgPath)
                ' The Return inside Using still disposes the loaded Bitmap, but only after the
                ' Bitmap overload has written its bytes, so the lock the Bitmap holds on the file
                ' is released once the insert is done.
                Using myImg
                    Return Insert(myImg, tblNm, imgField, connString)
                End Using
            End If
        End Function
        Public Shared Function Insert(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String) As Integer
            ' DataConnectionString is empty unless the business database is MySQL and initiated;
            ' in any other state the Open in the Bitmap worker fails inside its Catch and 0 comes
            ' back.
            Return Insert(ImgFile, tblNm, imgField, oMySQL.DataConnectionString)
        End Function

        Public Shared Function Insert(myImg As Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal eConString As eConnString) As Integer
            Return Insert(myImg, tblNm, imgField, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Builds an INSERT with one positional placeholder: tblNm photos and imgField pic give
        ''' INSERT INTO photos (pic) VALUES(?), so the new row carries only the image and other
        ''' columns are left to the table's defaults. Returns the affected row count, normally 1, or
        ''' 0 when myImg is Nothing or the command fails.
        ''' </summary>
        Public Shared Function Insert(myImg As Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal connString As String) As Integer
            Insert = 0
            If Not myImg Is Nothing Then
                Using oConn As New OdbcConnection(connString)
                    Dim csql As String = "INSERT INTO " + tblNm + " (" + imgField + ") VALUES(?)"
                    Dim ocmd As OdbcCommand = New OdbcCommand(csql, oConn)

                    Try

                        With ocmd.Connection
                            ' ODBC binds parameters by position to the ? markers, so the @ name
                            ' given below is only a label; the single parameter must line up with
                            ' the single placeholder.
                            .Open()
                            '1) Add New PARAMETER
                            Dim PARAM As OdbcParameter = New OdbcParameter("@" + imgField, OdbcType.Image)

                            '2) ASSIGN VALUE TO IT ...in BYTE
                            PARAM.Value = ZENVAREX.Images.BmpToByte(myImg)

                            '3)COMMAND TO ADD PARAMETER
                            ocmd.Parameters.Add(PARAM) 'HERE

                            'EXECUTE
                            Insert = ocmd.ExecuteNonQuery()
                            .Close()
                        End With
                    Catch ex As Exception
                        If SystemData.Master.z_user Then
                            MessageBox.Show(ex.Message + vbCr + "SQL clip avaialable.", "oMDB,Images.Insert()")
                            ' The clipboard gets the SQL text with its ? marker, not the image
                            ' bytes.
                            oLIB.copyToClip(csql)
                        End If
                    End Try

                End Using
            End If
        End Function
        Public Shared Function Insert(myImg As Bitmap, ByVal tblNm As String, ByVal imgField As String) As Integer
            Return Insert(myImg, tblNm, imgField, oMySQL.DataConnectionString)
        End Function

        Public Shared Function Update(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Integer
            Return Update(ImgFile, tblNm, imgField, cWhere, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Mirrors the file-path Insert: an empty path gives 0, otherwise the loaded Bitmap is
        ''' passed on and disposed when the update returns.
        ''' </summary>
        Public Shared Function Update(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As Integer
            Update = 0
            Dim myImg As Bitmap = Nothing
            Dim imgPath As String = HisabSys.ZENVAREX.Images.GetPicPATH(ImgFile)

            If imgPath.Length > 0 Then
                myImg = New Bitmap(imgPath)
                Using myImg
                    ' Called with arguments, Update here invokes the Bitmap overload rather than
                    ' reading the function's own return variable.
                    Update = Update(myImg, tblNm, imgField, cWhere, connString)
                End Using
            End If
        End Function
        Public Shared Function Update(ByVal ImgFile As String, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As Integer
            Return Update(ImgFile, tblNm, imgField, cWhere, oMySQL.DataConnectionString)
        End Function

        Public Shared Function Update(myImg As Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Integer
            Return Update(myImg, tblNm, imgField, cWhere, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Writes the image into imgField of each row matching cWhere and returns the affected row
        ''' count, or 0 when myImg is Nothing or the command fails.
        ''' </summary>
        Public Shared Function Update(myImg As Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As Integer
            Update = 0
            If Not myImg Is Nothing Then
                Using oConn As New OdbcConnection(connString)
                    ' WHERE is added only for a non-empty cWhere: id=5 gives UPDATE t SET pic = ?
                    ' WHERE id=5, while an empty cWhere writes the image into every row of the
                    ' table.
                    Dim csql As String = "UPDATE " + tblNm + " SET " + imgField + " = ?" + IIf(cWhere.Length > 0, " WHERE ", "") + cWhere
                    Dim ocmd As OdbcCommand = New OdbcCommand(csql, oConn)

                    Try
                        With oConn
                            .Open()
                            '1) Add New PARAMETER
                            Dim PARAM As OdbcParameter = New OdbcParameter("@" + imgField, OdbcType.Image)

                            '2) ASSIGN VALUE TO IT ...in BYTE
                            PARAM.Value = ZENVAREX.Images.BmpToByte(myImg)

                            '3)COMMAND TO ADD PARAMETER
                            ocmd.Parameters.Add(PARAM)

                            'EXECUTE
                            Update = ocmd.ExecuteNonQuery()
                            .Close()
                        End With
                    Catch ex As Exception
                        If SystemData.Master.z_user Then
                            MessageBox.Show(ex.Message + vbCr + "SQL clip avaialable.", "oMDB.runNonQueryCommand()")
                            oLIB.copyToClip(csql)
                        End If
                    End Try

                End Using
            End If
        End Function
        Public Shared Function Update(myImg As Bitmap, ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As Integer
            Return Update(myImg, tblNm, imgField, cWhere, oMySQL.DataConnectionString)
        End Function

        Public Shared Function Remove(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Integer
            Return Remove(tblNm, imgField, cWhere, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Clears the image by setting the column to NULL in the matching rows instead of deleting
        ''' them; an empty cWhere clears it in all rows, and failure returns 0.
        ''' </summary>
        Public Shared Function Remove(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As Integer
            Remove = 0
            Using oConn As New OdbcConnection(connString)
                Dim csql As String = "UPDATE " + tblNm + " SET " + imgField + " = null" + IIf(cWhere.Length > 0, " WHERE ", "") + cWhere
                Dim ocmd As OdbcCommand = New OdbcCommand(csql, oConn)

                Try
                    With oConn
                        .Open()
                        Remove = ocmd.ExecuteNonQuery()
                        .Close()
                    End With
                Catch ex As Exception
                    If SystemData.Master.z_user Then
                        MessageBox.Show(ex.Message + vbCr + "SQL clip avaialable.", "oMDB,Images.Remove()")
                        oLIB.copyToClip(csql)
                    End If
                End Try
            End Using
        End Function
        Public Shared Function Remove(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As Integer
            Return Remove(tblNm, imgField, cWhere, oMySQL.DataConnectionString)
        End Function

        Public Shared Function Retrieve(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Bitmap
            Return Retrieve(tblNm, imgField, cWhere, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Reads imgField from the first row the SELECT returns and decodes it into a new Bitmap;
        ''' the result is Nothing when no row matches or anything fails.
        ''' </summary>
        Public Shared Function Retrieve(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String, ByVal connString As String) As Bitmap
            Retrieve = Nothing
            Dim imgBytes As Byte()
            Using oConn As New OdbcConnection(connString)
                Dim csql As String = "SELECT " + imgField + " FROM " + tblNm + IIf(cWhere.Length > 0, " WHERE ", "") + cWhere
                Dim ocmd As OdbcCommand = New OdbcCommand(csql, oConn)

                Try
                    With oConn
                        .Open()
                        ' ExecuteScalar yields Nothing when no row comes back, which the check
                        ' below turns into a Nothing result; a NULL column arrives as DBNull,
                        ' which this cast cannot convert, so that case lands in the Catch and also
                        ' returns Nothing.
                        imgBytes = CType(ocmd.ExecuteScalar(), Byte())
                        If Not imgBytes Is Nothing Then
                            Using ms As New System.IO.MemoryStream(imgBytes, 0, imgBytes.Length)
                                ms.Write(imgBytes, 0, imgBytes.Length)
                                ms.Position = 0
                                Using img As Image = Image.FromStream(ms, True)
                                    ' Image.FromStream needs its stream open for the image's whole
                                    ' lifetime, so the picture is copied into a fresh Bitmap
                                    ' before the stream and decoded Image are disposed; the caller
                                    ' owns the returned Bitmap and must dispose it.
                                    Retrieve = New Bitmap(img)
                                End Using
                            End Using
                        End If
                        .Close()
                    End With
                Catch ex As Exception
                    If SystemData.Master.z_user Then
                        MessageBox.Show(ex.Message + vbCr + "SQL clip avaialable.", "oMDB,Images.Retrieve()")
                        oLIB.copyToClip(csql)
                    End If
                End Try
            End Using
        End Function
        Public Shared Function Retrieve(ByVal tblNm As String, ByVal imgField As String, ByVal cWhere As String) As Bitmap
            Return Retrieve(tblNm, imgField, cWhere, oMySQL.DataConnectionString)
        End Function

    End Class
#End Region

End Class
End Namespace
