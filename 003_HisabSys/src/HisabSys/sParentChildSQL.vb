Namespace HisabSys
''' <summary>
''' Builds an UPDATE statement from three text parts and sends it to the database layer that matches
''' the chosen database type; each Run overload returns whatever the provider's UpdateCommand
''' returns.
''' </summary>
Public Structure sUpdateSQL
    Public TABLEc As String
    Public SETc As String
    Public WHEREc As String
    ''' <summary>
    ''' WHEREc must be set, even to an empty string, because a default structure leaves it Nothing
    ''' and Length would throw. An empty WHEREc drops the WHERE keyword, so TABLEc "Item", SETc
    ''' "Qty=0", WHEREc "" gives "UPDATE Item SET Qty=0 ", which touches every row.
    ''' </summary>
    Public Function GetSql() As String
        GetSql = "UPDATE " + TABLEc + " SET " + SETc + IIf(WHEREc.Length > 0, " WHERE ", "") + WHEREc + " "
    End Function
    ''' <summary>
    ''' Uses the business database's type and connection string.
    ''' </summary>
    Public Function Run() As Integer
        Return Run(BusinessData.Master.DataBaseType, BusinessData.Master.ConnString)
    End Function
    ''' <summary>
    ''' Any type other than SQLServer or MySQL is sent to the MDB provider.
    ''' </summary>
    Public Function Run(dataBaseTyp As eDataBaseTyp, ConString As String) As Integer
        Select Case dataBaseTyp
            Case eDataBaseTyp.SQLServer : Return DataMaster.oSQL.Run.UpdateCommand(GetSql(), ConString)
            Case eDataBaseTyp.MySQL : Return DataMaster.oMySQL.Run.UpdateCommand(GetSql(), ConString)
            Case Else : Return DataMaster.oMDB.Run.UpdateCommand(GetSql(), ConString)
        End Select
    End Function
    ''' <summary>
    ''' Resolves the connection string from the enum and returns -1 if it is empty. User and Company
    ''' pick the provider by the system database type, while Bussiness and BussinessOrData pick it
    ''' by the business database type. The master and catalog strings run only on SQL Server and
    ''' otherwise return -1. A type not matched by an inner Select falls through to the end, so the
    ''' function returns the Integer default 0.
    ''' </summary>
    Public Function Run(eConnString As eConnString) As Integer
        Dim cConString As String = oLIB.GetConnString(eConnString)
        If String.IsNullOrEmpty(cConString) Then Return -1
        Select Case eConnString
            Case HisabSys.eConnString.User
                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB : Return DataMaster.oMDB.Run.UpdateCommand(GetSql(), cConString)
                    Case eDataBaseTyp.SQLServer : Return DataMaster.oSQL.Run.UpdateCommand(GetSql(), cConString)
                    Case eDataBaseTyp.MySQL : Return DataMaster.oMySQL.Run.UpdateCommand(GetSql(), cConString)
                End Select
            Case HisabSys.eConnString.Company
                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.MDB : Return DataMaster.oMDB.Run.UpdateCommand(GetSql(), cConString)
                    Case eDataBaseTyp.SQLServer : Return DataMaster.oSQL.Run.UpdateCommand(GetSql(), cConString)
                    Case eDataBaseTyp.MySQL : Return DataMaster.oMySQL.Run.UpdateCommand(GetSql(), cConString)
                End Select
            Case HisabSys.eConnString.MasterOrLogin, HisabSys.eConnString.MasterBusiness
                If SystemData.Master.SystemDatabaseType = eDataBaseTyp.SQLServer Then
                    Return DataMaster.oSQL.Run.UpdateCommand(GetSql(), cConString)
                Else
                    Return -1
                End If
            Case HisabSys.eConnString.BussinessCatalog
                If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
                    Return DataMaster.oSQL.Run.UpdateCommand(GetSql(), cConString)
                Else
                    Return -1
                End If
            Case HisabSys.eConnString.Bussiness, HisabSys.eConnString.BussinessOrData
                Select Case BusinessData.Master.DataBaseType
                    Case eDataBaseTyp.MDB : Return DataMaster.oMDB.Run.UpdateCommand(GetSql(), cConString)
                    Case eDataBaseTyp.SQLServer : Return DataMaster.oSQL.Run.UpdateCommand(GetSql(), cConString)
                    Case eDataBaseTyp.MySQL : Return DataMaster.oMySQL.Run.UpdateCommand(GetSql(), cConString)
                End Select
        End Select
    End Function
End Structure
''' <summary>
''' Builds an INSERT statement from a table name, a field list and an already formatted value list,
''' then runs it like sUpdateSQL.
''' </summary>
Public Structure sInsertSQL
    Public TABLEc As String
    Public FieldLISTc As String
    Public ValueLISTc As String
    ''' <summary>
    ''' The lists are pasted in as given, so values must arrive as literals. Example: TABLEc "Item",
    ''' FieldLISTc "Code, Name", ValueLISTc "'A1','Pen'" gives "INSERT INTO  Item (Code, Name)
    ''' VALUES('A1','Pen') ".
    ''' </summary>
    Public Function GetSql() As String
        GetSql = "INSERT INTO  " + TABLEc + " (" + FieldLISTc + ")  " +
                 "VALUES(" + ValueLISTc + ") "
    End Function
    Public Function Run() As Integer
        Return Run(BusinessData.Master.DataBaseType, BusinessData.Master.ConnString)
    End Function
    Public Function Run(dataBaseTyp As eDataBaseTyp, ConString As String) As Integer
        Select Case dataBaseTyp
            Case eDataBaseTyp.SQLServer : Return DataMaster.oSQL.Run.InsertCommand(GetSql(), ConString)
            Case eDataBaseTyp.MySQL : Return DataMaster.oMySQL.Run.InsertCommand(GetSql(), ConString)
            Case Else : Return DataMaster.oMDB.Run.InsertCommand(GetSql(), ConString)
        End Select
    End Function
End Structure
''' <summary>
''' Loads a parent query and a child query into one DataSet, links them with a DataRelation and
''' wires two BindingSources so the child list follows the current parent row. Because this is a
''' structure, copies hold their own field values but share the same DataSet and BindingSource
''' objects.
''' </summary>
Public Structure sParentChildSQL
    Private oDS_v As DataSet
    Private SqlParent_v As String
    Private SqlChild_v As String
    Private BsParent_v As BindingSource
    Private BsChild_v As BindingSource
    Private RelaFldParent_v As String
    Private RelaFldChild_v As String
    Private connString_v As String
    ''' <summary>
    ''' True only after ConnStringSetter(eConnString), which makes connStringUsed require the
    ''' security value.
    ''' </summary>
    Friend bSysConString As Boolean
    Private DatabaseTyp_v As eDataBaseTyp
    Private Relation_v As DataRelation    '< Exposed as Read Only
    Private TableParent_v As DataTable
    Private TableChild_v As DataTable
    Private TableAliasParent_v As String  '< Exposed as Read Only
    Private TableAliasChild_v As String   '< Exposed as Read Only
    '</RunTimeParameters>

    '<Constructor>
    Public Sub New(ByVal dbType As eDataBaseTyp, ByVal ds1 As DataSet)
        DatabaseTyp_v = dbType
        If ds1 IsNot Nothing Then
            oDS_v = ds1
        Else
            oDS_v = New DataSet() ' allocating space if ds1 is empty
        End If
        connString_v = "" ' make blank 
        SqlParent = "" ' make blank 
        SqlChild = "" ' make blank 
        RelaFldParent = "" ' make blank 
        RelaFldChild = "" ' make blank 
        BsParent_v = New BindingSource
        BsChild_v = New BindingSource
    End Sub

    Public Sub New(ByVal dbType As eDataBaseTyp)
        Me.New(dbType, Nothing)
    End Sub

    '</Constructor>
    '<Exposable>
    Public ReadOnly Property oDS As DataSet
        Get
            Return oDS_v
        End Get
    End Property
    Public Property SqlParent As String
        Get
            Return SqlParent_v
        End Get
        Set(value As String)
            SqlParent_v = value
        End Set
    End Property
    Public Property SqlChild As String
        Get
            Return SqlChild_v
        End Get
        Set(value As String)
            SqlChild_v = value
        End Set
    End Property
    ReadOnly Property BsParent As BindingSource
        Get
            Return BsParent_v
        End Get
    End Property
    ReadOnly Property BsChild As BindingSource
        Get
            Return BsChild_v
        End Get
    End Property
    Property RelaFldParent As String
        Get
            Return RelaFldParent_v
        End Get
        Set(value As String)
            RelaFldParent_v = value
        End Set
    End Property
    Property RelaFldChild As String
        Get
            Return RelaFldChild_v
        End Get
        Set(value As String)
            RelaFldChild_v = value
        End Set
    End Property
    ''' <summary>
    ''' When the string came from the eConnString overload, it is returned only if security equals
    ''' SystemData.Master.z_code, otherwise "". Strings set any other way are returned as they are.
    ''' </summary>
    ReadOnly Property connStringUsed(Optional security As String = "") As String
        Get
            If bSysConString = True Then
                If SystemData.Master.z_code = security Then
                    Return connString_v
                Else
                    Return ""
                End If
            Else
                Return connString_v
            End If
        End Get
    End Property
    Friend ReadOnly Property connString As String
        Get
            Return connString_v
        End Get
    End Property


    ''' <summary>
    ''' Always builds an MDB string, whatever DatabaseTyp is.
    ''' </summary>
    Public Sub ConnStringMaker(ByVal cPathWithMDB As String, ByVal pwd As String)

        connString_v = DataMaster.oMDB.mkConnString(cPathWithMDB, pwd)

    End Sub

    ''' <summary>
    ''' For MDB the user name is not passed on.
    ''' </summary>
    Public Sub ConnStringMaker(ByVal cDataBaseNm As String, ByVal usr As String, ByVal pwd As String)
        Select Case DatabaseTyp
            Case eDataBaseTyp.MDB : connString_v = DataMaster.oMDB.mkConnString(cDataBaseNm, pwd)
            Case eDataBaseTyp.SQLServer : connString_v = DataMaster.oSQL.mkConnString(cDataBaseNm, usr, pwd)
            Case eDataBaseTyp.MySQL : connString_v = DataMaster.oMySQL.mkConnString(cDataBaseNm, usr, pwd)
        End Select
    End Sub

    Public Sub ConnStringSetter(conString As String)
        connString_v = conString
    End Sub
    Public Sub ConnStringSetter(eConString As eConnString)
        bSysConString = True
        connString_v = oLIB.GetConnString(eConString)
    End Sub
    Public ReadOnly Property DatabaseTyp As eDataBaseTyp
        Get
            Return DatabaseTyp_v
        End Get
    End Property
    Public ReadOnly Property Relation As DataRelation
        Get
            Return Relation_v
        End Get
    End Property
    ''' <summary>
    ''' Also stores the table names that GetTableNmFromSql extracts from each SQL string into the
    ''' alias fields, so TableAliasParent and TableAliasChild stay empty until this is first read.
    ''' Example: names "inv" and "invline" give "RelateINV2INVLINE".
    ''' </summary>
    Public ReadOnly Property RelationName As String
        Get
            TableAliasParent_v = DataMaster.CommonAll.GetTableNmFromSql(SqlParent).ToString()
            TableAliasChild_v = DataMaster.CommonAll.GetTableNmFromSql(SqlChild).ToString()
            Dim buffer As String = "Relate" + TableAliasParent.ToUpper()
            buffer += "2" + TableAliasChild.ToUpper()

            Return buffer
        End Get
    End Property

    Public ReadOnly Property TableParent As DataTable
        Get
            Return TableParent_v
        End Get
    End Property
    Public ReadOnly Property TableChild As DataTable
        Get
            Return TableChild_v
        End Get
    End Property
    Public ReadOnly Property TableAliasParent As String
        Get
            Return TableAliasParent_v
        End Get
    End Property

    Public ReadOnly Property TableAliasChild As String
        Get
            Return TableAliasChild_v
        End Get
    End Property
    '</Exposable>

    '<functionality>

    Public Function SetRelation(ByVal cSqlParent As String, ByVal cSqlChild As String, ByVal cRelaFldParent As String, Optional ByVal cRelaFldChild As String = "") As Boolean
        SqlParent = cSqlParent
        SqlChild = cSqlChild
        RelaFldParent = cRelaFldParent
        RelaFldChild = CStr(IIf(cRelaFldChild.Length > 0, cRelaFldChild, RelaFldParent))
        Return SetRelation()
    End Function
    ''' <summary>
    ''' Checks are made in order: parent SQL, child SQL, parent field, then child field. The first
    ''' blank one shows a message and returns False before any database work.
    ''' </summary>
    Public Function SetRelation() As Boolean
        SetRelation = False
        If SqlParent.Length <= 0 Then
            MsgBox("Blank: " + "SqlParent" + Space(20), MsgBoxStyle.Exclamation, "ParentChildSQL")
            Return False
        Else
            If SqlChild.Length <= 0 Then
                MsgBox("Blank: " + "SqlChild" + Space(20), MsgBoxStyle.Exclamation, "ParentChildSQL")
                Return False
            End If
        End If


        If RelaFldParent.Length <= 0 Then
            MsgBox("Blank: " + "RelaFldParent" + Space(20), MsgBoxStyle.Exclamation, "ParentChildSQL")
            Return False
        End If
        ' An empty child field is filled from the parent field. The else branch is reached only if
        ' RelaFldParent is blank, which the check above already returns on.
        If RelaFldChild.Length <= 0 Then
            If RelaFldParent.Length > 0 Then
                RelaFldChild = RelaFldParent
            Else
                MsgBox("Blank: " + "RelaFldChild" + Space(20), MsgBoxStyle.Exclamation, "ParentChildSQL")
                Return False
            End If
        End If
        Try
            ' An empty string falls back to the provider's default data connection string for
            ' DatabaseTyp.
            If connString.Length <= 0 Then

                Select Case DatabaseTyp
                    Case eDataBaseTyp.MDB : connString_v = DataMaster.oMDB.DataConnectionString
                    Case eDataBaseTyp.SQLServer : connString_v = DataMaster.oSQL.DataConnectionString
                    Case eDataBaseTyp.MySQL : connString_v = DataMaster.oMySQL.DataConnectionString
                End Select
            End If
            ' Parent is loaded before child, and both use the same DataSet.
            Select Case DatabaseTyp
                Case eDataBaseTyp.MDB
                    TableParent_v = DataMaster.oMDB.GetDataTable(oDS_v, SqlParent, connString)
                    TableChild_v = DataMaster.oMDB.GetDataTable(oDS_v, SqlChild, connString)
                Case eDataBaseTyp.SQLServer
                    TableParent_v = DataMaster.oSQL.GetDataTable(oDS_v, SqlParent, connString)
                    TableChild_v = DataMaster.oSQL.GetDataTable(oDS_v, SqlChild, connString)
                Case eDataBaseTyp.MySQL
                    TableParent_v = DataMaster.oMySQL.GetDataTable(oDS_v, SqlParent, connString)
                    TableChild_v = DataMaster.oMySQL.GetDataTable(oDS_v, SqlChild, connString)
            End Select

            ' The relation uses table positions 0 and 1 rather than TableParent_v and
            ' TableChild_v, so the DataSet given to the constructor must have the parent and child
            ' as its first two tables. A second call on the same DataSet adds a relation with the
            ' same name, and Relations.Add then throws ArgumentException, which the Catch below
            ' turns into False.
            Dim oRela As DataRelation = New DataRelation(RelationName, oDS.Tables(0).Columns(RelaFldParent), oDS.Tables(1).Columns(RelaFldChild))
            oDS.Relations.Add(oRela)
            Relation_v = oRela

            With BsParent
                .DataSource = oDS
                .DataMember = oDS.Tables(0).TableName
            End With

            ' Setting DataSource to the parent BindingSource and DataMember to the relation name
            ' gives the master-detail link, so BsChild shows only the child rows of the current
            ' parent row.
            With BsChild
                .DataSource = BsParent
                .DataMember = RelationName
            End With

            Return True

        Catch ex As Exception
            MsgBox(ex.Message + Space(20), MsgBoxStyle.Exclamation, "ParentChildSQL")
            Return False
        End Try
    End Function
    '</functionality
End Structure

''' <summary>
''' Records wall-clock start and stop times and reports the gap in milliseconds. Start must come
''' before Stop, and Difference needs both to have been called.
''' </summary>
Public Structure sStopWatch
    Public startTime_v As Date
    Public endTime_v As Date
    Public bStart As Boolean
    Public bStop As Boolean
    ''' <summary>
    ''' Controls whether Stop shows a popup with the start, stop and difference.
    ''' </summary>
    Dim bShowMessage As Boolean

    ''' <summary>
    ''' Reset runs first so both flags start False, and Start is called only when auto-start is
    ''' requested.
    ''' </summary>
    Public Sub New(ByVal bAutoStart As Boolean, Optional bShowMsg As Boolean = True)
        Reset()
        bShowMessage = bShowMsg
        If bAutoStart Then Start()
    End Sub
    Public ReadOnly Property StartTime As Date
        Get
            Return startTime_v
        End Get
    End Property
    Public ReadOnly Property EndTime As Date
        Get
            Return endTime_v
        End Get
    End Property
    ''' <summary>
    ''' Shows a reminder instead of computing when Start or Stop has not run.
    ''' </summary>
    Public ReadOnly Property Difference As TimeSpan
        Get
            If bStart = False Then
                MsgBox("Please use Start() first.")
            ElseIf bStop = False Then
                MsgBox("Please Stop() the watch.")
            Else
                Return Me.EndTime.Subtract(Me.StartTime)
            End If
        End Get
    End Property

    ''' <summary>
    ''' TimeOfDay drops the date, so times that span midnight display only the clock part.
    ''' </summary>
    Public ReadOnly Property StartToString() As String
        Get
            Return StartTime.TimeOfDay.ToString
        End Get
    End Property
    Public ReadOnly Property EndToString() As String
        Get
            Return EndTime.TimeOfDay.ToString
        End Get
    End Property
    ''' <summary>
    ''' Example: start at 10:00:00.000 and end at 10:00:01.250 gives "1250".
    ''' </summary>
    Public ReadOnly Property DiffToString() As String
        Get
            Return Difference.TotalMilliseconds.ToString
        End Get
    End Property

    Public Sub Start()
        bStart = True
        startTime_v = DateTime.Now
    End Sub
    ''' <summary>
    ''' Stop before Start shows a message and returns "". Otherwise it records the end time,
    ''' optionally shows the summary, and returns the elapsed milliseconds as text.
    ''' </summary>
    Public Function [Stop]() As String
        If bStart = False Then
            MsgBox("Please use Start() first.")
            Return ""
        Else
            bStop = True
            endTime_v = DateTime.Now

            If bShowMessage Then
                Dim cMsg As String = ""
                cMsg = "Start: " + StartToString + vbCrLf
                cMsg = cMsg + "Stop:  " + EndToString + vbCrLf + vbCrLf
                cMsg = cMsg + "Diff.: " + DiffToString
                MsgBox(cMsg)
            End If
            Return DiffToString
        End If
    End Function
    ''' <summary>
    ''' Clears only the flags. The stored times remain until Start and Stop overwrite them.
    ''' </summary>
    Public Sub Reset()
        bStart = False
        bStop = False
    End Sub
End Structure
End Namespace
