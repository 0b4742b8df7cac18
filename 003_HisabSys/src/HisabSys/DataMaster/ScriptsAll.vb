' Assembles SELECT, INSERT, UPDATE and DELETE statement text by joining table names with the
' field, value and assignment lists that FieldListAll produces from a BindingSource. InsertCommand
' takes a field list, strips its brackets, and feeds it back to FieldListAll.ValesUsingBS so that
' values come out in the same column order. SetValesUsingBS and GetExpr format "column=value"
' text, using the same type-based value formatting as FieldListAll. Statements are built by string
' concatenation of the supplied parts.
Imports HisabSys.oLIB
Namespace HisabSys.DataMaster
Public NotInheritable Class ScriptsAll

    ''' <summary>
    ''' The column list comes from the schema with timestamp-named columns excluded, and the table
    ''' name is used as given.
    ''' </summary>
    Public Shared Function SelectCommand(ByVal tbName As String, ByVal connString As String, ByVal dbType As eDataBaseTyp) As String
        SelectCommand = Nothing
        If Not IsNothing(SelectCommand) Then Return SelectCommand
        ''
        Dim cRet As String
        Dim bTrim As Boolean = True
        cRet = "SELECT " & FieldListAll.ListOfFields(tbName, connString, dbType, True) & " FROM " & tbName

        SelectCommand = cRet.ToString
    End Function
    'cFldList is field list of BS currently used. Should not include any fields which are not subjected to update
    Public Shared Function InsertCommand(ByVal oBS As BindingSource, ByVal r As DataRowView, ByVal cFldList As String, ByVal bExclude As Boolean, ByVal tblNm As String, ByVal dbType As eDataBaseTyp) As String
        Dim cRet As String = ""
        If IsEmpty(tblNm) Then
            ' The reason for an empty result is left in WAIT_MSG for the caller to show.
            WAIT_MSG = "Must specify TableName to be used for insert."
            Return cRet
        End If
        ' The bracketed field list is later stripped of "[" and "]" so its names can be matched
        ' against column names when the values are gathered.
        If oBS.Count > 0 Then
            Dim cFldNm As String = ""
            ''Get fieldList
            If Not IsEmpty(cFldList) Then
                cFldNm = (FieldListAll.GetListOfFieldsByBS(oBS, cFldList, bExclude, dbType, False))
            Else
                cFldNm = FieldListAll.OrderingOfFields(oBS, "", dbType, False, False)
            End If
            ''
            If Not IsEmpty(cFldNm) Then
                ''Get valueList
                Dim cValue As String = FieldListAll.ValesUsingBS(oBS, r, cFldNm.Replace("[", "").Replace("]", ""), dbType)
                ''Create Command Text
                cRet = InsertCommand(tblNm, cFldNm, cValue)
            End If
        End If
        Return cRet
    End Function
    Public Shared Function InsertCommand(ByVal tblNm As String, ByVal fldList As String, ByVal valueList As String) As String
        'Insert into VoucherDetails (VoucherNum, FSAccountId, PSAccountId, VoucherDate) Values ()
        Dim cRet As String = ""
        ' Plain concatenation: fldList and valueList must already be comma-separated and in
        ' matching order.
        cRet = "INSERT INTO " + tblNm + " (" + fldList + ")" + "VALUES(" + valueList + ")"
        Return cRet
    End Function
    Public Shared Function UpdateCommand(ByVal tblNm As String, ByVal setSql As String, ByVal cWhere As String) As String
        Dim cRet As String = ""
        ' The WHERE clause is added only for a non-empty cWhere. An empty one updates every row of
        ' the table.
        cRet = "UPDATE " + tblNm + " SET " + setSql + IIf(cWhere.Length > 0, " WHERE " + cWhere, "")
        Return cRet
    End Function
    Public Shared Function UpdateMsAccess(ByVal tblNm As String, ByVal setSql As String, ByVal cWhere As String) As String
        Dim cRet As String = ""
        ' Adds a second table named tmp to the UPDATE, so setSql and cWhere can refer to tmp
        ' columns in an Access-style joined update.
        cRet = "UPDATE " + tblNm + " ,tmp SET " + setSql + IIf(Not IsEmpty(cWhere), " WHERE " + cWhere, "")
        Return cRet
    End Function
    'getting value list to insert or update to any table
    Public Shared Function SetValesUsingBS(ByVal oBS As BindingSource, ByVal r As DataRowView, ByVal bForColSet As Boolean, ByVal cFldList As String, ByVal bExclude As Boolean, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
        SetValesUsingBS = Nothing
        If Not IsNothing(SetValesUsingBS) Then Return SetValesUsingBS
        ''
        Dim bFirstField As Boolean = True
        Dim SQLstr As New Text.StringBuilder
        ''
        If Not IsNothing(r) Then
            ''
            Dim dt As DataTable = CommonAll.GetDataTableFromBs(oBS)
            Dim cKeyField As String = ""
            cKeyField = DExtendedProps.UsedKeyField(oBS)
            ''
            Dim bShouldAdd As Boolean = False
            For Each c As DataColumn In dt.Columns
                If Not IsEmpty(cFldList) Then
                    If c.ColumnName.Equals(cKeyField) Then Continue For
                    If bExclude Then
                        bShouldAdd = Not VFP.IsInList(c.ColumnName.ToString, cFldList.ToString)
                    Else
                        bShouldAdd = VFP.IsInList(c.ColumnName.ToString, cFldList.ToString)
                    End If
                Else
                    bShouldAdd = True
                End If
                ''Datatype check
                If c.DataType.ToString.Contains("System.Byte[]") Then bShouldAdd = False
                ''
                If bShouldAdd Then
                    If Not bFirstField Then SQLstr.Append(", ")
                    If bForColSet Then
                        Select Case dbType
                            Case eDataBaseTyp.MDB
                                SQLstr.Append("[" & c.ColumnName & "]=")
                            Case eDataBaseTyp.SQLServer
                                SQLstr.Append("[" & c.ColumnName & "]=")
                            Case eDataBaseTyp.MySQL
                                SQLstr.Append("'" & c.ColumnName & "'=")
                        End Select
                    End If
                    Dim retVal = ""
                    ' The column's index in dt picks the value from r, so r must come from the
                    ' same table.
                    Dim o = r(dt.Columns.IndexOf(c))
                    Select Case o.GetType.ToString
                        Case "System.Date"
                            retVal = Dates.ToSave(o)
                            If Not dbType = eDataBaseTyp.MDB Then retVal = Dates.ToSaveSql(o)
                        Case "System.DateTime"
                            retVal = Dates.ToSave(o, True)
                            If Not dbType = eDataBaseTyp.MDB Then retVal = Dates.ToSaveSql(o, True)
                        Case "System.String"
                            retVal = oLIB.Strings.ToSave(o)
                        Case "System.Boolean"
                            retVal = o.ToString.Trim()
                            ' On SQL Server, a Boolean's text is passed through ToSave. Other
                            ' databases get the bare True/False text.
                            If dbType = eDataBaseTyp.SQLServer Then retVal = ToSave(o.ToString.Trim())
                        Case "System.DBNull"
                            retVal = "null"
                        Case Else
                            retVal = o.ToString.Trim()
                    End Select
                    SQLstr.Append(retVal)
                    bFirstField = False
                End If
            Next
        End If

        SetValesUsingBS = SQLstr.ToString
    End Function
    Public Shared Function DeleteCommand(ByVal tblNm As String, ByVal cWhere As String) As String
        Dim cRet As String = ""
        ' As in UpdateCommand, an empty cWhere deletes all rows.
        cRet = "DELETE FROM " + tblNm + IIf(cWhere.Length > 0, " WHERE " + cWhere, "")
        Return cRet
    End Function
    ''' <summary>
    ''' Returns a single "name = value" expression from the current item, or "" when there is no
    ''' source or current item. The value is looked up by the name with brackets removed.
    ''' </summary>
    Friend Shared Function GetExpr(FieldName As String, ByVal oBS As BindingSource, Optional dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
        GetExpr = ""
        If IsNothing(oBS) Then Return GetExpr
        If IsNothing(oBS.Current) Then Return GetExpr
        ''
        Dim cFldNm As String = FieldName.Replace("[", "").Replace("]", "")
        ''Enclose with [ ] or ' '
        Select Case dbType
            Case eDataBaseTyp.MDB
                ' MDB adds whichever bracket is missing, so "Amount", "[Amount" and "[Amount]" all
                ' become "[Amount]". SQL Server keeps the name as passed.
                FieldName = IIf(FieldName.Contains("["), FieldName, "[" & FieldName) + IIf(FieldName.Contains("]"), "", "]")
                ''
            Case eDataBaseTyp.SQLServer

            Case eDataBaseTyp.MySQL
                ' A name that already contains a single quote is left as it is. Otherwise it is
                ' wrapped in quotes on both sides.
                FieldName = IIf(FieldName.Contains("'"), FieldName, "'" & FieldName) + IIf(FieldName.Contains("'"), "", "'")
        End Select
        ''
        Dim cVal As String = ""
        Dim oVal = oBS.Current.Item(cFldNm)
        Select Case oVal.GetType.ToString
            Case "System.Date"
                cVal = Dates.ToSave(oVal)
                If Not dbType = eDataBaseTyp.MDB Then cVal = Dates.ToSaveSql(oVal)
            Case "System.DateTime"
                cVal = Dates.ToSave(oVal, True)
                If Not dbType = eDataBaseTyp.MDB Then cVal = Dates.ToSaveSql(oVal, True)
            Case "System.String"
                cVal = oLIB.Strings.ToSave(oVal)
            Case "System.Boolean"
                cVal = oVal.ToString.Trim()
                If dbType = eDataBaseTyp.SQLServer Then cVal = ToSave(oVal.ToString.Trim())
            Case "System.DBNull"
                cVal = "null"
            Case Else
                cVal = oVal.ToString.Trim()
        End Select
        ' For example, MDB with a current Amount of 12.5 gives "[Amount] = 12.5", and a DBNull
        ' gives "[Amount] = null".
        GetExpr = FieldName & " = " & cVal
    End Function

End Class
End Namespace
