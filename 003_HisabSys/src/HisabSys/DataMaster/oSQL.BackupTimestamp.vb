' Builds SQL Server script text for database maintenance: restoring from a .bak file, taking
' backups, attaching .mdf/.ldf files, creating a login and user, and reseeding identities. It also
' builds UPDATE and DELETE statements keyed on the current row of a BindingSource, and reads the
' timestamp column of that row for change checks. Most builders only return a string, and the
' caller must run it. On a failed precondition they return an empty string, sometimes after
' showing a message box. File paths come from SystemData.Master.RootDataPath, with backups kept
' under RootDataPath\BackUp or RootDataPath\BackUp\co_code. The Timestmp class reads a row's
' timestamp from the server and compares it with the copy held in the BindingSource to tell
' whether the row changed.
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.DataRow
Imports System.Data.DataColumn
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Data.SqlClient.SqlConnection
Imports System.Security.AccessControl


Imports HisabSys.SysCodes.sys
Imports HisabSys.BusinessData
Imports HisabSys.SystemData
Imports HisabSys.SystemData.Company
Imports HisabSys.SysConfig

Imports HisabSys.ZENVAREX.Dialogs
Namespace HisabSys.DataMaster
 Partial Public NotInheritable Class oSQL

#Region "Script of SQL:"
    Partial Public NotInheritable Class Scripts

        ''' <summary>
        ''' Returns the identity column name of tblNm, or an empty string when the table has no
        ''' identity column or any step throws, since the Catch block swallows every exception.
        ''' </summary>
        Public Shared Function TableIdentityColNm(ByVal tblNm As String, ByVal conString As String) As String
            Dim colNm As String = ""
            Try
                ' Asking IsTableHasIdentity first means a table with no identity column returns ""
                ' without querying sys.identity_columns.
                If IsTableHasIdentity(tblNm, conString) Then
                    ' The match is by OBJECT_NAME only, so the schema is not part of the lookup.
                    ' SQL Server allows at most one identity column per table, so a single scalar
                    ' value is enough.
                    Dim cSql As String = "SELECT [name] FROM sys.identity_columns WHERE OBJECT_NAME(object_id)=" & oLIB.Strings.ToSave(tblNm)
                    colNm = CStr(oSQL.Run.Scalar(cSql, conString))
                End If
            Catch ex As Exception
            End Try
            Return colNm
        End Function

        ' While Creating table as in SyncInfo the property IDENTITY(1, 1) if Been used then only new row
        ' ( with blank identity field) can not be posted. It will give the message "Cannot insert the value NULL
        ' into column 'id', table 'SyncInfo'; column does not allow nulls. INSERT fails.
        Public Shared Function GetTableIdentity(ByVal tblNm As String, ByVal eConString As eConnString) As String
            ' Resolves the enum to a connection string through GetConnString and delegates to the
            ' string overload.
            Return GetTableIdentity(tblNm, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Builds the clause used when scripting a table definition, so a copied table keeps its
        ''' identity seed and step. For example, seed 1 and increment 1 give " IDENTITY(1, 1) ".
        ''' Returns "" when no row comes back or the query throws.
        ''' </summary>
        Public Shared Function GetTableIdentity(ByVal tblNm As String, ByVal conString As String) As String
            Dim critIdntity As String = ""
            Try
                Dim cSql As String = "SELECT [seed_value],[increment_value],[last_value] FROM sys.identity_columns WHERE OBJECT_NAME(object_id)=" & oLIB.Strings.ToSave(tblNm)
                ' Wrapping the query result in a BindingSource lets the loop below enumerate its
                ' rows as DataRowView items.
                Dim oBs As New BindingSource
                oBs.DataSource = oSQL.openQuery(cSql, conString)
                Dim seed As String = ""
                ' Only columns 0 and 1 (seed and increment) are read. If several rows come back,
                ' the last one wins.
                For Each oDrv As DataRowView In oBs
                    seed = oDrv(0).ToString.Trim() & ", " & oDrv(1).ToString.Trim()
                Next
                ' seed stays empty when the query returned no rows, so no IDENTITY clause is
                ' produced.
                If seed.Length > 0 Then
                    critIdntity = " IDENTITY(" & seed & ") "
                End If
            Catch ex As Exception
            End Try
            Return critIdntity
        End Function
        ''' <summary>
        ''' Returns a RESTORE FILELISTONLY script for the DataCatalog backup in RootDataPath, which
        ''' lists the logical file names stored in that backup. Returns "" when the file is missing.
        ''' </summary>
        Friend Shared Function GetLogicalName() As String
            Dim cSql As String = "", cCat As String = "", cPath As String = ""
            cCat = oLIB.Files.ForceExt(BusinessData.Master.DataCatalog, "bak")
            cPath = SystemData.Master.RootDataPath

            ' RootDataPath is joined directly to the file name, so it has to end with a path
            ' separator for this existence check and the script path to be right.
            If (IO.File.Exists(cPath & "" & cCat)) Then
                cSql = ""
                cSql += "RESTORE FILELISTONLY " & vbCrLf
                cSql = cSql & "FROM DISK = " & oLIB.Strings.ToSave(cPath & "" & cCat)
            End If
            Return cSql
        End Function
        'I Could,nt find the salient feature of this command though this :
        Friend Shared Function CreateDatabaseFromBak(ByVal cDbName As String) As String
            ' Builds a RESTORE DATABASE script that loads the DataCatalog .bak from RootDataPath
            ' into database cDbName. It relocates the data and log files into RootDataPath, then
            ' switches the database to MULTI_USER. A blank name or a missing file shows a message
            ' and returns "".
            Dim cSql As String = ""
            If cDbName.Length > 0 Then
                Dim cDbPath As String = "", cCallerAp As String = "", cCaller As String = ""
                cCaller = BusinessData.Master.DataCatalog
                Dim cCat As String = oLIB.Files.ForceExt(BusinessData.Master.DataCatalog, "bak")
                Dim cPath As String = SystemData.Master.RootDataPath
                If (IO.File.Exists(cPath & "" & cCat)) Then
                    ' MOVE must name the logical files recorded inside the backup, and those names
                    ' are taken from DDL.LogicalName.
                    Dim sLogic As sLogicalName = DDL.LogicalName()
                    ' When IsDBNull reports the value as DBNull, the logical names fall back to
                    ' DataCatalog followed by "_dat" and "_log".
                    If IsDBNull(sLogic) Then sLogic = New sLogicalName(BusinessData.Master.DataCatalog & "_dat", BusinessData.Master.DataCatalog & "_log")
                    cSql = ""
                    cSql = cSql & "RESTORE DATABASE [" & cDbName & "] "
                    cSql = cSql & "FROM DISK=" & oLIB.Strings.ToSave(cPath & "" & cCat) & " " & vbCrLf
                    cSql = cSql & "With MOVE " & oLIB.Strings.ToSave(sLogic.Mdf1)
                    cSql = cSql & " TO " & oLIB.Strings.ToSave(cPath & "" & oLIB.Files.ForceExt(cDbName, "mdf")) & ", "
                    ' cCat is reused here for the log file name. For cDbName "Acc1", the data file
                    ' becomes Acc1.mdf and the log file Acc1_log.ldf, both in RootDataPath.
                    cCat = oLIB.Files.ForceExt(cDbName & "_log", "ldf")
                    cSql = cSql & vbCrLf & "MOVE " & oLIB.Strings.ToSave(sLogic.Idf2)
                    cSql = cSql & " TO " & oLIB.Strings.ToSave(cPath & "" & oLIB.Files.ForceExt(cCat, "ldf")) & ", "
                    ' REPLACE lets the restore overwrite an existing database of the same name.
                    ' STATS = 10 makes the server report progress in steps of ten percent.
                    cSql = cSql & "Replace, "
                    cSql = cSql & "STATS = 10 " & vbCrLf
                    ' This second statement runs in the same batch after the restore, leaving the
                    ' restored database open to all users.
                    cSql = cSql & "ALTER DATABASE [" & cDbName & "] SET MULTI_USER "

                Else
                    Msg.Show("Sorry, the file is absent:" & vbCrLf & cPath & "" & cCat, "CATALOG CREATION", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                End If
            Else
                Msg.Show("Sorry, the name of server Database is blank." & vbCrLf & _
                            "Please, supply a valid server database name.", "CATALOG CREATION", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            End If
            Return cSql
        End Function

        Public Shared Function CreateDataCatalogFromBak() As String
            ' Restores the backup into a database that has the same name as DataCatalog.
            Dim cSql As String = CreateDatabaseFromBak(BusinessData.Master.DataCatalog)
            Return cSql
        End Function
        ''' <summary>
        ''' It creates database with the bak file in RootDataPath. Here the co_code doesnt mean much, we use only 
        ''' RootDataPath. If optional bakNm is not given, DataCatalog is used as default bakNm.
        ''' When some Company Database runs via internet and WAN lagging, then CreateDatabaseDL may be run to save a
        ''' copy of detail data in the local machine.
        ''' </summary>
        ''' <param name="co_code">Used as finding clue of backup file</param>
        ''' <param name="bakNm">Optional bak file name, default is DataCatalog</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Shared Function CreateDatabaseFromAnyBak(ByVal co_code As String, Optional ByVal bakNm As String = "") As String
            ' Like CreateDatabaseFromBak, except that the target database name comes from the
            ' company code and the .bak is read from that company's backup folder. The restored
            ' .mdf and .ldf still go to RootDataPath.
            Dim cSql As String = ""
            Dim cDbName As String = SystemData.Company.Server.GetDatabaseNameByCode(co_code)
            If cDbName.Length > 0 Then
                Dim cDbPath As String = "", cCallerAp As String = "", cCaller As String = ""
                Dim cCat As String = oLIB.Files.ForceExt(BusinessData.Master.DataCatalog, "bak")
                ' A supplied bakNm replaces the DataCatalog default as the backup file name.
                If bakNm.Length > 0 Then cCat = oLIB.Files.ForceExt(bakNm, "bak")

                Dim cRoot As String = SystemData.Master.RootDataPath
                ' With no path argument this resolves to RootDataPath\BackUp\co_code, the folder
                ' that DatabaseBakup writes to by default.
                Dim cPath As String = GetDatabaseBakupPath(co_code)
                If (IO.File.Exists(cPath & "" & cCat)) Then
                    Dim sLogic As sLogicalName = DDL.LogicalName()
                    ' When IsDBNull reports the value as DBNull, the logical names fall back to
                    ' DataCatalog followed by "_dat" and "_log".
                    If IsDBNull(sLogic) Then sLogic = New sLogicalName(BusinessData.Master.DataCatalog & "_dat", BusinessData.Master.DataCatalog & "_log")
                    cSql = ""
                    cSql = cSql & "RESTORE DATABASE [" & cDbName & "] "
                    cSql = cSql & "FROM DISK=" & oLIB.Strings.ToSave(cPath & "" & cCat) & " " & vbCrLf
                    cSql = cSql & "With Move " & oLIB.Strings.ToSave(sLogic.Mdf1)
                    cSql = cSql & " TO " & oLIB.Strings.ToSave(cRoot & "" & oLIB.Files.ForceExt(cDbName, "mdf")) & ", "
                    cCat = oLIB.Files.ForceExt(cDbName & "_log", "ldf")
                    cSql = cSql & vbCrLf & "Move " & oLIB.Strings.ToSave(sLogic.Idf2)
                    cSql = cSql & " TO " & oLIB.Strings.ToSave(cRoot & "" & oLIB.Files.ForceExt(cCat, "ldf")) & ", "
                    cSql = cSql & "Replace, "
                    cSql = cSql & "STATS = 10 " & vbCrLf
                    cSql = cSql & "ALTER DATABASE [" & cDbName & "] SET MULTI_USER "

                Else
                    Msg.Show("Sorry, the file is absent:" & vbCrLf & cPath & "" & cCat, "CATALOG CREATION", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                End If
            Else
                Msg.Show("Sorry, the name of server Database is blank." & vbCrLf & _
                            "Please, supply a valid server database name.", "CATALOG CREATION", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            End If
            Return cSql
        End Function
        ''' <summary>
        ''' takes database backup in Directory RootDataPath
        ''' </summary>
        ''' <param name="cDbName">Name of the Database to back up</param>
        ''' <param name="bakNm">clue of backup file</param>
        ''' <param name="path">Default path is [Root\Backup\co_code</param>
        ''' <returns>The backup script filled with required value</returns>
        ''' <remarks></remarks>
        Private Shared Function DatabaseBakup5(ByVal cDbName As String, ByRef bakNm As String, Optional ByVal path As String = "") As String
            ' Builds a BACKUP DATABASE script for cDbName. It returns the chosen file name through
            ' the ByRef bakNm so the caller can hand it to DatabaseRestore later. An empty cDbName
            ' returns "" with no message, and a database that does not exist shows a message.
            Dim cSql As String = ""
            If cDbName.Length > 0 Then
                If oSQL.IsDatabaseExist5(cDbName) Then
                    ' The file name is the database name plus a time stamp to the second, in the
                    ' pattern "<db> yyyy-MM-dd HH-mm-ss.bak", so each run normally gets its own
                    ' file.
                    Dim cCat As String = oLIB.Files.ForceExt(cDbName & " " & Now.ToString("yyyy-MM-dd HH-mm-ss"), "bak")
                    bakNm = cCat
                    ' With no path given, backups go to RootDataPath\BackUp. The result passes
                    ' through oLIB.AddBs before the file name is appended.
                    If path.Length <= 0 Then
                        path = oLIB.AddBs(SystemData.Master.RootDataPath & "BackUp")
                    End If
                    ' If a file with this name already exists, which can happen with two calls in
                    ' the same second, the script stays "" but bakNm is still set.
                    If (IO.File.Exists(path & "" & cCat)) Then 'do not run it again
                    Else
                        cSql = ""

                        cSql = cSql & "BACKUP DATABASE [" & cDbName & "] " & vbCrLf
                        cSql = cSql & "TO  DISK=" & oLIB.Strings.ToSave(path & cCat) & " " & vbCrLf
                        ' NOFORMAT and NOINIT append to the media rather than overwrite it, and
                        ' SKIP bypasses expiry checks. NOREWIND and NOUNLOAD are tape options that
                        ' have no effect on a disk target.
                        cSql = cSql & "WITH NOFORMAT, NOINIT," & vbCrLf
                        cSql = cSql & "NAME = 'Full Database Backup of " & cDbName & " DT. " & Now.ToString() & "' , " & vbCrLf
                        cSql = cSql & "SKIP, NOREWIND, NOUNLOAD, STATS = 10"
                    End If

                    ' The folder is created on the machine running this code, while BACKUP writes
                    ' the file from the SQL Server process. Both have to see the same path for the
                    ' backup to succeed.
                    If IO.Directory.Exists(path) = False Then
                        IO.Directory.CreateDirectory(path)
                    End If

                Else
                    Msg.Show("Sorry, the server Database is not present." & vbCrLf & _
                              "Please, supply a valid server database name.", "DATABASE BACK UP CREATION", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                End If
            End If
            Return cSql
        End Function
        ''' <summary>
        ''' takes database backup in Directory of RootDataPath\ Backup\ CoCode\
        ''' </summary>
        ''' <param name="co_code">Used as finder clue of database to backup and also Company Code is used in backup path</param>
        ''' <returns>The backup script filled with required value</returns> 
        ''' <remarks></remarks>
        Friend Shared Function DatabaseBakup(ByVal co_code As String, Optional ByRef bakNm As String = "", Optional ByVal path As String = "") As String
            ' Looks up the database name for co_code and backs it up into
            ' RootDataPath\BackUp\co_code unless a path is given. The generated file name flows
            ' back to the caller through bakNm. An empty co_code returns "".
            Dim cSql As String = ""
            If co_code.Length > 0 Then
                Dim cDbName As String = SystemData.Company.Server.GetDatabaseNameByCode(co_code)
                If path.Length <= 0 Then
                    path = oLIB.AddBs(oLIB.AddBs(SystemData.Master.RootDataPath & "BackUp") & co_code)
                End If
                cSql = DatabaseBakup5(cDbName, bakNm, path)
            End If
            Return cSql
        End Function
        ''' <summary>
        ''' Returns the per-company folder RootDataPath\BackUp\co_code when path is blank. When path
        ''' is non-empty it returns the shared RootDataPath\BackUp folder, and path is only tested
        ''' for emptiness. An empty co_code gives "".
        ''' </summary>
        Public Shared Function GetDatabaseBakupPath(ByVal co_code As String, Optional ByVal path As String = "") As String
            Dim cBakupPath As String = ""
            If co_code.Length > 0 Then
                If path.Length <= 0 Then
                    cBakupPath = oLIB.AddBs(oLIB.AddBs(SystemData.Master.RootDataPath & "BackUp") & co_code)
                Else
                    cBakupPath = oLIB.AddBs(SystemData.Master.RootDataPath & "BackUp")
                End If
            End If
            Return cBakupPath
        End Function

        Public Shared Function DatabaseRestore5(ByVal co_code As String, ByVal bakNm As String, Optional ByVal bReplaced As Boolean = True, Optional ByVal path As String = "") As String
            ' Public entry that forwards every argument unchanged to the Friend DatabaseRestore.
            Return DatabaseRestore(co_code, bakNm, bReplaced, path)
        End Function
        ''' <summary>
        ''' Builds a RESTORE DATABASE script from the file bakNm in the company backup folder, such
        ''' as a name returned by DatabaseBakup. Both co_code and bakNm must be non-empty, and a
        ''' missing file silently yields "".
        ''' </summary>
        Friend Shared Function DatabaseRestore(ByVal co_code As String, ByVal bakNm As String, Optional ByVal bReplaced As Boolean = True, Optional ByVal path As String = "") As String
            Dim cSql As String = ""
            If co_code.Length > 0 AndAlso bakNm.Length > 0 Then
                Dim cDbName As String = SystemData.Company.Server.GetDatabaseNameByCode(co_code)
                If path.Length <= 0 Then
                    path = oLIB.AddBs(oLIB.AddBs(SystemData.Master.RootDataPath & "BackUp") & co_code)
                End If
                If (IO.File.Exists(path & "" & bakNm)) Then
                    cSql = ""
                    cSql = cSql & "RESTORE DATABASE [" & cDbName & "] " & vbCrLf
                    cSql = cSql & "FROM  DISK=" & oLIB.Strings.ToSave(path & bakNm) & " " & vbCrLf
                    ' FILE = 1 picks the first backup set in the file, which matters because
                    ' BACKUP with NOINIT can append several sets to one file.
                    cSql = cSql & "WITH FILE = 1, " & vbCrLf
                    Dim sLogic As sLogicalName = DDL.LogicalName()
                    ' When IsDBNull reports the value as DBNull, the logical names fall back to
                    ' DataCatalog followed by "_dat" and "_log".
                    If IsDBNull(sLogic) Then sLogic = New sLogicalName(BusinessData.Master.DataCatalog & "_dat", BusinessData.Master.DataCatalog & "_log")
                    Dim cRoot As String = SystemData.Master.RootDataPath
                    cSql = cSql & "MOVE " & oLIB.Strings.ToSave(sLogic.Mdf1)
                    cSql = cSql & " TO " & oLIB.Strings.ToSave(cRoot & "" & oLIB.Files.ForceExt(cDbName, "mdf")) & "," & vbCrLf
                    cSql = cSql & "MOVE " & oLIB.Strings.ToSave(sLogic.Idf2)
                    cSql = cSql & " TO " & oLIB.Strings.ToSave(cRoot & "" & oLIB.Files.ForceExt(cDbName & "_log", "ldf")) & "," & vbCrLf
                    ' With bReplaced False the REPLACE option is left out, so SQL Server's own
                    ' checks can refuse to restore over an existing database. STATS = 5 reports
                    ' progress every five percent.
                    cSql += IIf(bReplaced, "REPLACE, ", "") + "NOUNLOAD,  STATS = 5"
                End If
            End If
            Return cSql
        End Function
        ''' <summary>
        ''' Builds a script that attaches &lt;db&gt;.mdf and &lt;db&gt;_log.ldf from path,
        ''' defaulting to RootDataPath, as database cDbName. Only the .mdf is checked for existence.
        ''' A blank name or a missing .mdf shows a message and returns "".
        ''' </summary>
        Public Shared Function AttachDatabase(ByVal cDbName As String, Optional ByVal path As String = "") As String
            Dim cSql As String = ""
            If cDbName.Length > 0 Then
                Dim cMdf As String = oLIB.Files.ForceExt(cDbName, "mdf")
                If path.Length <= 0 Then
                    path = SystemData.Master.RootDataPath
                End If
                If (IO.File.Exists(path & "" & cMdf)) Then
                    ' Switching to master first lets the batch run from any current database.
                    cSql = "USE [master] " & vbCrLf & vbCrLf
                    cSql = cSql & "CREATE DATABASE [" & cDbName & "] ON " & vbCrLf
                    cSql = cSql & "( FILENAME =" & oLIB.Strings.ToSave(path & "" & cMdf) & "), " & vbCrLf

                    Dim cCat As String = oLIB.Files.ForceExt(cDbName & "_log", "ldf")
                    cSql = cSql & "( FILENAME =" & oLIB.Strings.ToSave(path & "" & cCat) & ") " & vbCrLf
                    cSql = cSql & "FOR ATTACH "


                Else
                    Msg.Show("Sorry, the file is absent:" & vbCrLf & path & "" & cMdf, "ATTACH DATABASE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                End If
            Else
                Msg.Show("Sorry, the name of server Database is blank." & vbCrLf & _
                           "Please, supply a valid server database name.", "ATTACH DATABASE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            End If
            Return cSql
        End Function

        'This statement entitles dbcreator extra roles for 'ReESeedTable(...)'
        Public Shared Function CreateUser(ByVal usrName As String, ByVal usrPwd As String) As String
            ' Builds a script that creates a SQL login with a password and then adds it to the
            ' dbcreator and sysadmin server roles. The comment above ties these roles to the needs
            ' of ReSeedTable.
            Dim cSql As String = ""
            ' Doubling "]" keeps the name inside its brackets, so "a]b" becomes [a]]b]. A Nothing
            ' name is treated as "".
            Dim usrNmSafe As String = If(usrName, "").Replace("]", "]]")

            ' CHECK_POLICY=ON applies the Windows password policy, so CREATE LOGIN fails if usrPwd
            ' does not meet it.
            cSql = "CREATE LOGIN [" & usrNmSafe & "] WITH PASSWORD=" & oLIB.Strings.ToSave(usrPwd) & _
                    ", DEFAULT_DATABASE=[master], DEFAULT_LANGUAGE=[us_english], CHECK_EXPIRATION=OFF, CHECK_POLICY=ON"
            cSql += vbCrLf

            ' The role procedures take the login name as a string value, so the unbracketed
            ' usrName is used here.
            cSql = cSql & "EXEC sys.sp_addsrvrolemember @loginame = " & oLIB.Strings.ToSave(usrName) & ", @rolename = N'dbcreator'"
            cSql += vbCrLf
            cSql = cSql & "EXEC sys.sp_addsrvrolemember @loginame = " & oLIB.Strings.ToSave(usrName) & ", @rolename = N'sysadmin'"
            Return cSql

        End Function
        Public Shared Function CreateUser() As String
            ' Creates the login for the current BusinessData.Master.UserId, using DataFilePwd as
            ' its password.
            Dim cSql As String = CreateUser(BusinessData.Master.UserId, BusinessData.Master.DataFilePwd)
            Return cSql
        End Function
        ''' <summary>
        ''' Builds a script that switches to dbName and creates a database user mapped to the login
        ''' of the same name. The login must already exist, for example from CreateUser, before this
        ''' script runs.
        ''' </summary>
        Public Shared Function SetUsrLoginToDb(ByVal usrName As String, ByVal dbName As String) As String
            Dim cSql As String = ""
            Dim usrNmSafe As String = If(usrName, "").Replace("]", "]]")
            Dim dbNmSafe As String = If(dbName, "").Replace("]", "]]")
            cSql = "USE [" & dbNmSafe & "] "
            cSql += vbCrLf
            cSql = cSql & "CREATE USER [" & usrNmSafe & "] FOR LOGIN [" & usrNmSafe & "] "
        Return cSql
        End Function
        Public Shared Function ReSeedTable(ByVal tblNm As String, Optional ByVal reSeedVal As Integer = 0) As String
            ' Builds a DBCC CHECKIDENT RESEED command, with single quotes in the table name
            ' doubled. On a table that has held rows, reseeding to 0 with increment 1 makes the
            ' next inserted identity 1.
            Dim cSql As String = "DBCC CHECKIDENT ('" & If(tblNm, "").Replace("'", "''") & "', RESEED, " & reSeedVal.ToString & ")"
            Return cSql
        End Function
        'When tblNm is specified Caption of BindingSource oBS and use the table tblNm, when tblNm is blank, oBS.Caption is used 
        ' as tablename. If cKeyFld is any field name where object in that field of look [aliasTbl!keyFieldValue] and if oBS.Caption 
        ' contains look of dot(.) plus aliasTbl. The setSql is houlded in sSeq filled SqlScript which may run taking connString
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal r As DataRowView, ByVal cKeyFld As String, ByVal cFldList As String, ByVal bExclude As Boolean, Optional ByVal tblNm As String = "") As String
            ' Builds an UPDATE for row r. The SET list comes from ScriptsAll.SetValesUsingBS with
            ' cFldList included or excluded according to bExclude, and the filter comes from the
            ' key value. The table is tblNm or, when that is blank, oBS.DataSource.ToString().
            ' Returns "" when r is Nothing.
            Dim cSql As String = ""
            If (r IsNot Nothing) Then
                Dim cWhere As String = "", setSql As String
                If ModuleSystem.IsEmpty(cKeyFld) = False Then
                End If
                setSql = ScriptsAll.SetValesUsingBS(oBS, r, True, cFldList, bExclude, eDataBaseTyp.SQLServer)
                If ModuleSystem.IsEmpty(cKeyFld) = False Then
                    Dim fld As String = ""
                    Dim vl = r.Item(cKeyFld)
                    ' The key value is formatted by runtime type. A string goes through
                    ' oLIB.Strings.ToSave, DBNull becomes the marker "null", and anything else
                    ' uses ToString. An integer 42 gives the filter "Id =42" for key "Id".
                    Select Case vl.GetType().ToString()
                        Case "System.String"
                            fld = oLIB.Strings.ToSave(vl)
                        Case "System.DBNull"
                            fld = "null"
                        Case Else
                            fld = vl.ToString().Trim()
                    End Select
                    ' A null key aborts with a message and returns "" instead of producing an
                    ' update with the filter dropped.
                    If fld = "null" Then
                        MessageBox.Show("Being null value, the supplied KeyField " & cKeyFld & " is ignored.")
                        Return ""
                    Else
                        cWhere = cKeyFld & " =" & fld
                    End If
                Else
                    ' With no key field the filter is empty, and ScriptsAll.UpdateCommand receives
                    ' no condition.
                    cWhere = ""
                End If
                If tblNm.Length > 0 Then
                    cSql = ScriptsAll.UpdateCommand(tblNm, setSql, cWhere)
                Else
                    ' For a DataTable source, ToString gives its TableName.
                    cSql = ScriptsAll.UpdateCommand(oBS.DataSource.ToString(), setSql, cWhere)
                End If
            End If
            Return cSql

        End Function


        Public Shared Function UpdateCommand(ByVal tblNm As String, ByVal setSql As String, ByVal cWhere As String) As String
            ' Pass-through so callers in this class can reach the shared ScriptsAll builder.
            Return ScriptsAll.UpdateCommand(tblNm, setSql, cWhere)
        End Function
        'When tblNm is specified Caption of BindingSource oBS and use the table tblNm, when tblNm is blank, oBS.Caption is used 
        ' as tablename. If cKeyFld is any field name where object in that field of look [aliasTbl!keyFieldValue] and if oBS.Caption 
        ' contains look of dot(.) plus aliasTbl. The setSql is houlded in sSeq filled SqlScript which may run taking connString
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String, ByVal bExclude As Boolean, Optional ByVal tblNm As String = "") As String
            ' Builds an UPDATE from oBS.Current, and returns "" when the BindingSource has no
            ' rows.
            Dim cSql As String = ""
            If oBS.Count > 0 Then   'it was TableName
                Dim cWhere As String = "", setSql As String

                If cKeyFld.Length > 0 Then
                    ' When a key field is given, it is passed as the list with the exclude flag
                    ' set, so every column except the key is written. In that case FldListInclude
                    ' and bExclude are not used.
                    setSql = oSQL.CommaSeparatedList.SetValesUsingBS(oBS, cKeyFld, True)
                Else
                    setSql = oSQL.CommaSeparatedList.SetValesUsingBS(oBS, FldListInclude, bExclude)
                End If

                If cKeyFld.Length > 0 Then
                    Dim fld As String = ""
                    ' The key value is formatted by type the same way as in the row overload, and
                    ' a null key also aborts with "".
                    Dim vl = oBS.Current.Item(cKeyFld)
                    Select Case vl.GetType().ToString()
                        Case "System.String"
                            fld = oLIB.Strings.ToSave(vl)
                        Case "System.DBNull"
                            fld = "null"
                        Case Else
                            fld = vl.ToString().Trim()
                    End Select
                    If fld = "null" Then
                        MessageBox.Show("Being null value, the supplied KeyField " & cKeyFld & " is ignored.")
                        Return ""
                    Else
                        cWhere = cKeyFld & " =" & fld
                    End If
                Else
                    cWhere = ""
                End If
                If tblNm.Length > 0 Then
                    cSql = ScriptsAll.UpdateCommand(tblNm, setSql, cWhere)
                Else
                    ' The table name comes from DExtendedProps.GetTableAlias first and falls back
                    ' to the data source's ToString.
                    tblNm = DExtendedProps.GetTableAlias(oBS)
                    If tblNm.Length <= 0 Then
                        tblNm = oBS.DataSource.ToString()
                    End If
                    cSql = UpdateCommand(tblNm, setSql, cWhere)
                End If


            End If
            Return cSql

        End Function
        'When tblNm is specified Caption of BindingSource oBS and use the table tblNm, when tblNm is blank, oBS.Caption is used 
        ' as tablename. If cKeyFld is any field name where object in that field of look [aliasTbl!keyFieldValue] and if oBS.Caption 
        ' contains look of dot(.) plus aliasTbl. The setSql is houlded in sSeq filled SqlScript 
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal FldListInclude As String) As String
            ' Treats FldListInclude as an include list with no table override. The list only takes
            ' effect when cKeyFld is blank.
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, False, "")
        End Function
        'When tblNm is specified Caption of BindingSource oBS and use the table tblNm, when tblNm is blank, oBS.Caption is used 
        ' as tablename. If cKeyFld is any field name where object in that field of look [aliasTbl!keyFieldValue] and if oBS.Caption 
        ' contains look of dot(.) plus aliasTbl. The setSql is houlded in sSeq filled SqlScript 
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String) As String
            ' Writes the whole current row, with the key field left out of SET when one is given.
            Return UpdateCommand(oBS, cKeyFld, "", False, "")
        End Function

        Public Shared Function UpdateCommand(ByVal oBS As BindingSource) As String
            Dim cSql As String = "", cKeyFld As String = ""
            cKeyFld = DExtendedProps.UsedKeyField(oBS)
            ' The key field comes from DExtendedProps.UsedKeyField for this BindingSource.
            Return UpdateCommand(oBS, cKeyFld)
        End Function
        Public Shared Function DeleteCommand(ByVal tblNm As String, ByVal cWhere As String) As String
            ' Pass-through to the shared ScriptsAll DELETE builder.
            Return ScriptsAll.DeleteCommand(tblNm, cWhere)
        End Function
        ''' <summary>
        ''' It delele the row oBS[cKeyFld,value]
        ''' If cKeyFld is any field name where object in that field of look [aliasTbl!keyFieldValue] and if oBS.Caption 
        ''' contains look of dot(.) plus aliasTbl
        ''' </summary>
        ''' <param name="oBS">BindingSource from which can be found database table from the command:</param>
        ''' cSql = "DELETE " & sTblNm & " FROM " & sTblNm & IIf(sWhere.Length > 0, " WHERE ", "") & sWhere
        ''' <param name="cKeyFld">Exact one field name in format of: [aliasTbl!keyFieldValue]</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String) As String
            ' Returns "" for an empty BindingSource, a blank key field, or a null key value. This
            ' overload therefore never yields a DELETE without a WHERE filter.
            Dim cSql As String = ""
            If oBS.Count > 0 Then
                Dim cWhere As String = ""
                If cKeyFld.Length > 0 Then
                    Dim fld As String = ""
                    Dim vl = oBS.Current.Item(cKeyFld)
                    Select Case vl.GetType().ToString()
                        Case "System.String"
                            fld = oLIB.Strings.ToSave(vl)
                        Case "System.DBNull"
                            fld = "null"
                        Case Else
                            fld = vl.ToString().Trim()
                    End Select
                    If fld = "null" Then
                        MessageBox.Show("Being null value, the supplied KeyField " & cKeyFld & " is ignored.")
                        Return ""
                    Else
                        cWhere = cKeyFld & " =" & fld
                    End If

                    If cWhere.Length > 0 Then
                        Dim tblNm As String = ""
                        ' The table is resolved the same way as in UpdateCommand: the alias first,
                        ' then the data source's ToString.
                        tblNm = DExtendedProps.GetTableAlias(oBS)
                        If tblNm.Length <= 0 Then
                            tblNm = oBS.DataSource.ToString()
                        End If
                        cSql = DeleteCommand(tblNm, cWhere)
                    End If
                End If
            End If
            Return cSql
        End Function
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource) As String
            Dim cSql As String = "", cKeyFld As String = ""
            ' The key field comes from DExtendedProps.UsedKeyField, as in the matching
            ' UpdateCommand overload.
            cKeyFld = DExtendedProps.UsedKeyField(oBS)
            Return DeleteCommand(oBS, cKeyFld)
        End Function

    End Class

#End Region

#Region "Time Stamp Field: timeStamp"
    Partial Public NotInheritable Class Timestmp
        ''' <summary>
        ''' True when CommaSeparatedList finds column info for TIME_STAMP_FLD in tblNm, and false
        ''' when it returns Nothing.
        ''' </summary>
        Public Shared Function IsPresent(ByVal tblNm As String, ByVal connString As String) As Boolean
            Dim boIsPresetn As Boolean = False
            Dim oCol As DataColumn = CommaSeparatedList.GetThisColumnInfo(tblNm, TIME_STAMP_FLD, connString)
            boIsPresetn = Not (oCol Is Nothing)
            Return boIsPresetn
        End Function
        Public Shared Function IsPresent(ByVal tblNm As String, ByVal eConString As eConnString) As Boolean
            ' Resolves the enum through GetConnString before the check.
            Dim boIsPresetn As Boolean = IsPresent(tblNm, GetConnString(eConString))
            Return boIsPresetn
        End Function
        ''' <summary>
        ''' Returns the first column whose .NET type is Byte[], or "" when there is none. SQL
        ''' timestamp columns map to Byte[], but so do binary and varbinary columns, so column order
        ''' decides which one is found.
        ''' </summary>
        Public Shared Function GetFieldName(ByVal tblNm As String, ByVal connString As String) As String
            Dim tmStmpFld As String = ""
            Dim oDtCol As DataColumnCollection = CommaSeparatedList.GetAllColumn(tblNm, connString)
            For Each dc As DataColumn In oDtCol
                If dc.DataType.ToString.Contains("System.Byte[]") Then
                    tmStmpFld = dc.ColumnName.ToString
                    Exit For
                End If
            Next
            Return tmStmpFld
        End Function
        Public Shared Function GetFieldName(ByVal tblNm As String, ByVal eConString As eConnString) As String
            ' Resolves the enum through GetConnString and searches the same way.
            Return GetFieldName(tblNm, GetConnString(eConString))
        End Function
        Public Shared Function ConvertToString(ByVal byteArray As Byte()) As String
            ' Turns the raw timestamp bytes into comparable text through oSQL.ByteArrayToString,
            ' the same conversion IsChanged applies to the local copy.
            Return oSQL.ByteArrayToString(byteArray)
        End Function
        ''' <summary>
        ''' Reads the timestamp of the first matching row on its own connection, which the Using
        ''' block disposes. Returns "" when no row matches or any error occurs, since errors are
        ''' caught.
        ''' </summary>
        Public Shared Function GetValue(ByVal tblNm As String, ByVal tmStmpField As String, ByVal cWhere As String, ByVal connString As String) As String
            Dim cValue As String = ""
            Dim tstamp As Byte()
            Using cn As New SqlConnection(connString)
                ' Names and the filter are joined as given, and cWhere is passed without the WHERE
                ' keyword. ("Items", "ts", "Id =7") gives "SELECT ts FROM Items WHERE Id =7".
                Dim cSql As String = "SELECT " + tmStmpField + " FROM " + tblNm + IIf(cWhere.Length > 0, " WHERE ", "") + cWhere
                Dim cmd = New SqlCommand(cSql, cn)
                Try
                    With cn
                        .Open()
                        ' ExecuteScalar returns Nothing when no row matches. A DBNull value fails
                        ' the implicit conversion to Byte() and ends in the Catch, so both cases
                        ' give "".
                        tstamp = cmd.ExecuteScalar()
                        If tstamp IsNot Nothing Then
                            cValue = ConvertToString(tstamp)
                        End If
                        .Close()
                    End With

                Catch ex As System.Exception
                    If SystemData.Master.z_user Then
                    End If
                End Try
            End Using

            Return cValue
        End Function
        Public Shared Function GetValue(ByVal tblNm As String, ByVal tmStmpField As String, ByVal cWhere As String, ByVal eConString As eConnString) As String
            Return GetValue(tblNm, tmStmpField, cWhere, GetConnString(eConString))
        End Function
        Public Shared Function GetValue(ByVal tblNm As String, ByVal cWhere As String, ByVal eConString As eConnString) As String
            ' Resolves the enum through GetConnString and uses the default timestamp field.
            Return GetValue(tblNm, cWhere, GetConnString(eConString))
        End Function
        Public Shared Function GetValue(ByVal tblNm As String, ByVal cWhere As String, ByVal connString As String) As String
            ' Uses the default timestamp field name TIME_STAMP_FLD.
            Return GetValue(tblNm, TIME_STAMP_FLD, cWhere, connString)
        End Function
        Public Shared Function GetValue(ByVal oBS As BindingSource, ByVal tmStmpField As String, ByVal eConString As eConnString) As String
            Return GetValue(oBS, tmStmpField, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Builds the filter from oBS.Current and its UsedKeyField, with values formatted as in
        ''' UpdateCommand, and reads the server timestamp for that row. A blank or null key silently
        ''' gives "". The table comes only from GetTableAlias, with no data source fallback.
        ''' </summary>
        Public Shared Function GetValue(ByVal oBS As BindingSource, ByVal tmStmpField As String, ByVal connString As String) As String
            Dim cValue As String = ""
            If oBS.Count > 0 Then
                Dim tblAlias As String = DExtendedProps.GetTableAlias(oBS)
                Dim cWhere As String = "", cKeyFld As String = ""
                cKeyFld = DExtendedProps.UsedKeyField(oBS)
                If cKeyFld.Length > 0 Then
                    Dim fld As String = ""
                    Dim vl = oBS.Current.Item(cKeyFld)
                    Select Case vl.GetType().ToString()
                        Case "System.String"
                            fld = oLIB.Strings.ToSave(vl)
                        Case "System.DBNull"
                            fld = "null"
                        Case Else
                            fld = vl.ToString().Trim()
                    End Select
                    If fld = "null" Then
                    Else
                        cWhere = cKeyFld & " =" & fld
                    End If
                End If
                If cWhere.Length > 0 Then
                    cValue = GetValue(tblAlias, tmStmpField, cWhere, connString)
                End If
            End If
            Return cValue
        End Function
        Public Shared Function GetValue(ByVal oBS As BindingSource, ByVal eConString As eConnString) As String
            ' Resolves the enum through GetConnString and uses the default timestamp field.
            Return GetValue(oBS, GetConnString(eConString))
        End Function
        Public Shared Function GetValue(ByVal oBS As BindingSource, ByVal connString As String) As String
            ' Reads the default timestamp field for the current row.
            Return GetValue(oBS, Timestmp.TIME_STAMP_FLD, connString)
        End Function
        Public Shared Function IsChanged(ByVal oBS As BindingSource, ByVal tmStmpField As String, ByVal eConString As eConnString) As Boolean
            ' Resolves the enum through GetConnString and compares the given timestamp field.
            Return IsChanged(oBS, tmStmpField, GetConnString(eConString))
        End Function
        ''' <summary>
        ''' True when the server's timestamp for the current row differs from the one held locally,
        ''' meaning the row changed after it was loaded. An empty BindingSource gives False.
        ''' </summary>
        Public Shared Function IsChanged(ByVal oBS As BindingSource, ByVal tmStmpField As String, ByVal connString As String) As Boolean
            Dim boIsDifferent As Boolean = False
            If oBS.Count > 0 Then
                Dim tsFromDB As String = GetValue(oBS, tmStmpField, connString)
                Dim tsLocal As String
                ' When the server returns "" and the local value is DBNull, both sides are "" and
                ' the result is False. If the row is gone on the server but the local copy has
                ' bytes, the result is True.
                If tsFromDB.ToString.Length > 0 Then
                    tsLocal = oSQL.ByteArrayToString(oBS.Current(tmStmpField))
                Else
                    If oBS.Current(tmStmpField).GetType().ToString().Contains("System.DBNull") Then
                        tsLocal = ""
                    Else
                        tsLocal = oSQL.ByteArrayToString(oBS.Current(tmStmpField))
                    End If
                End If
                boIsDifferent = (tsFromDB <> tsLocal)
            End If
            Return boIsDifferent
        End Function
        ''' <summary>
        ''' TS1 ='2018-03-15 06:02:36', TS2 ='2018-03-15 14:06:40', TS1<ts2. IsLatest(src, dst)  Src may be more recent
        ''' </summary>
        ''' <param name="TS1"></param>
        ''' <param name="TS2"></param>
        ''' <param name="bReverse">when reverse, the returned value is reversed</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function IsLatest(ByVal TS1 As String, ByVal TS2 As String, Optional ByVal bReverse As Boolean = False) As Boolean
            ' Compares the two values as strings and returns True when TS1 sorts before TS2, or
            ' after it when bReverse is set. Equal or empty inputs give False. Text order matches
            ' time order only for fixed-width year-first formats.
            Dim boIsRecentSrc As Boolean = False
            If (TS1.Length > 0) AndAlso (TS2.Length > 0) Then
                boIsRecentSrc = (TS1 < TS2)
                If bReverse Then
                    boIsRecentSrc = (TS1 > TS2)
                End If
            End If
            Return boIsRecentSrc
        End Function


        Public Shared Function IsLatest(ByVal oBsSource As BindingSource, ByVal oBsTarget As BindingSource, ByVal cKeyFld As String, Optional ByVal cKeyFld2 As String = "") As Boolean
            Dim boIsRecentSrc As Boolean = False
            If oBsSource.Count > 0 Then
            End If
            Return boIsRecentSrc
        End Function
        Public Shared Function GetTimestamp(ByVal tblNm As String, ByVal tmStmpField As String, ByVal cWhere As String, ByVal eConString As eConnString) As Byte()
            ' Resolves the enum through GetConnString and forwards to the connection-string
            ' overload, which returns the raw timestamp bytes instead of the text form that
            ' GetValue returns.
            Return GetTimestamp(tblNm, tmStmpField, cWhere, GetConnString(eConString))
        End Function
    End Class


#End Region
End Class
End Namespace
