' Gathers the rows a user has edited in the table behind a BindingSource and turns them into
' database UPDATE statements. Every path commits or reads the bound DataTable, wraps it in a
' DataView filtered to ModifiedCurrent, and then works from the key values of the rows that view
' exposes. The executing methods move the BindingSource onto each changed row before asking oMDB
' or oSQL to build that row's statement, then put the original position back. The key column is
' taken from the caller or, when blank, from the table's KeyField extended property.
Namespace HisabSys.DataMaster
Public NotInheritable Class ByDataView

   ''' <summary>
   ''' Commits any pending edit before filtering, so a row still being edited through the binding
   ''' shows up as Modified; the default filter keeps only modified rows, so added and deleted rows
   ''' are left out.
   ''' </summary>
   Public Shared Function GetDataView(ByVal oBS As BindingSource, _
                                         Optional ByVal rowState As DataViewRowState = DataViewRowState.ModifiedCurrent) As DataView
      oBS.EndEdit()
      Dim oTabl As DataTable = CommonAll.GetDataTableFromBs(oBS)
      Dim oView As New DataView(oTabl)
      oView.RowStateFilter = rowState
      Return oView
   End Function
   ''' <summary>
   ''' With the defaults, the view has no filter or sort and shows only the current values of
   ''' modified rows.
   ''' </summary>
   Public Shared Function GetDataView(ByVal t As DataTable, _
                                        Optional ByVal rowState As DataViewRowState = DataViewRowState.ModifiedCurrent) As DataView
      Return GetDataView(t, "", "", rowState)
   End Function
   ''' <summary>
   ''' Unlike the other overloads, the default row state here is Unchanged, so a caller passing only
   ''' a filter sees untouched rows, not edited ones.
   ''' </summary>
   Public Shared Function GetDataView(ByVal t As DataTable, _
                                       ByVal filter As String, _
                                       Optional ByVal sort As String = "", _
                                       Optional ByVal rowState As DataViewRowState = DataViewRowState.Unchanged) As DataView

      Return New DataView(t, filter, sort, rowState)
   End Function

   ''' <summary>
   ''' Returns -1 when the BindingSource is empty, which keeps "no data" apart from "no edits" (0).
   ''' Example: 5 bound rows with 2 edited gives 2.
   ''' </summary>
   Public Shared Function Count(ByVal oBS As BindingSource, Optional ByVal rowState As DataViewRowState = DataViewRowState.ModifiedCurrent) As Integer
      If oBS.Count > 0 Then
         oBS.EndEdit()
         Dim oTabl As DataTable = CommonAll.GetDataTableFromBs(oBS)
         Dim oView As New DataView(oTabl)
         oView.RowStateFilter = rowState
         Return oView.Count
      End If
      Return -1
   End Function
   Public Shared Function UpdateCount(ByVal oBS As BindingSource) As Integer
      If oBS.Count > 0 Then
         oBS.EndEdit()
         Dim oTabl As DataTable = CommonAll.GetDataTableFromBs(oBS)
         Dim oView As New DataView(oTabl)
         oView.RowStateFilter = DataViewRowState.ModifiedCurrent
         Return oView.Count
      End If
      Return -1
   End Function
   ''' <summary>
   ''' True only when at least one modified row exists; an empty source gives -1 and so False.
   ''' </summary>
   Public Shared Function IsUpdatable(ByVal oBS As BindingSource) As Boolean
      Return (UpdateCount(oBS) > 0)
   End Function
   ''' <summary>
   ''' Returns Nothing for an empty source, otherwise one key value per modified row, in view order.
   ''' </summary>
   Public Shared Function UpdatableKeyList(ByVal oBS As BindingSource, _
                                           Optional ByVal cKeyField As String = "") As List(Of Object)

      Dim lst As List(Of Object) = Nothing
      If oBS.Count > 0 Then
         oBS.EndEdit()
         lst = New List(Of Object)
         Dim oTBL As DataTable = CommonAll.GetDataTableFromBs(oBS)
         If IsEmpty(cKeyField) Then cKeyField = DExtendedProps.GetProperties(oTBL, eDataTableExtendedProperties.KeyField)
         Dim oView As New DataView(oTBL)
         oView.RowStateFilter = DataViewRowState.ModifiedCurrent
         For i As Integer = 0 To oView.Count - 1
            lst.Add(oView(i)(cKeyField))
         Next
         Return lst
      End If
      Return lst

   End Function
   Public Shared Function UpdateAllByKeyChanged(ByVal oBS As BindingSource, _
                                       Optional ByVal cKeyField As String = "", _
                                       Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As Integer

      Dim lst As List(Of Object) = Nothing
      ' cKeyField is passed ByVal, so the fallback to the table's KeyField inside UpdatableKeyList
      ' does not reach this method; the fallback is therefore repeated below.
      lst = UpdatableKeyList(oBS, cKeyField)
      If Not lst Is Nothing Then
         Dim oTBL As DataTable = CommonAll.GetDataTableFromBs(oBS)
         If IsEmpty(cKeyField) Then cKeyField = DExtendedProps.GetProperties(oTBL, eDataTableExtendedProperties.KeyField)
         Dim currentRow As Integer = oBS.Position
         ' Each key is converted to Integer, so the key column must hold values that convert to
         ' Integer.
         For Each updKey As Integer In lst
            Dim idx As Integer = oBS.Find(cKeyField, updKey)
            ' Makes the changed row the BindingSource's current row before the statement is built
            ' from oBS.
            oBS.Position = idx
            Dim cSql As String = ""
            Select Case dbType
               Case eDataBaseTyp.MDB
                  cSql = oMDB.Scripts.UpdateCommand(oBS, cKeyField)
                  oMDB.Run.UpdateCommand(cSql)
               Case eDataBaseTyp.SQLServer
                  cSql = oSQL.Scripts.UpdateCommand(oBS, cKeyField)
                  oSQL.Run.UpdateCommand(cSql)
               Case eDataBaseTyp.MySQL

            End Select
         Next
         ' Restores the row the user was on before the loop moved the position.
         oBS.Position = currentRow
         ' Reports how many keys were visited, which is the number of modified rows.
         Return lst.Count
      End If
      Return -1
   End Function

   ''' <summary>
   ''' The key column always comes from the table's KeyField extended property, and dbType plays no
   ''' part in building the list.
   ''' </summary>
   Public Shared Function UpdatableList(ByVal oBS As BindingSource, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As List(Of Integer)

      Dim lst As List(Of Integer) = Nothing
      If oBS.Count > 0 Then
         oBS.EndEdit()
         lst = New List(Of Integer)
         Dim oTBL As DataTable = CommonAll.GetDataTableFromBs(oBS)
         Dim cKeyField As String = ""
         cKeyField = DExtendedProps.GetProperties(oTBL, eDataTableExtendedProperties.KeyField)
         Dim oView As New DataView(oTBL)
         oView.RowStateFilter = DataViewRowState.ModifiedCurrent
         For i As Integer = 0 To oView.Count - 1
            lst.Add(oView(i)(cKeyField))
         Next
         Return lst
      End If
      Return lst
   End Function

   Public Shared Function UpdateChangedRows(ByVal oBS As BindingSource, _
                                      Optional ByVal cKeyField As String = "", _
                                      Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As Integer

      Dim lst As List(Of Integer) = Nothing

      ' The list holds the values of the KeyField-property column, while the lookup below uses
      ' cKeyField, which a caller may set to a different column.
      lst = UpdatableList(oBS, dbType)
      If Not lst Is Nothing Then
         Dim oTBL As DataTable = CommonAll.GetDataTableFromBs(oBS)

         If IsEmpty(cKeyField) Then cKeyField = DExtendedProps.GetProperties(oTBL, eDataTableExtendedProperties.KeyField)
         Dim currentRow As Integer = oBS.Position
         For Each updKey As Integer In lst
            Dim idx As Integer = oBS.Find(cKeyField, updKey)
            oBS.Position = idx
            Dim cSql As String = ""
            Select Case dbType
               Case eDataBaseTyp.MDB
                  cSql = oMDB.Scripts.UpdateCommand(oBS, cKeyField)
                  oMDB.Run.UpdateCommand(cSql)
               Case eDataBaseTyp.SQLServer
                  cSql = oSQL.Scripts.UpdateCommand(oBS, cKeyField)
                  oSQL.Run.UpdateCommand(cSql)
               Case eDataBaseTyp.MySQL

            End Select
         Next
         oBS.Position = currentRow
         Return lst.Count
      End If
      Return -1

   End Function
   ''' <summary>
   ''' Builds, but does not run, one UPDATE statement per modified row. cFldList, bExclude and tblNm
   ''' go straight to the script builder. The result is Nothing when the source is empty, and an
   ''' empty list when there are no edits.
   ''' </summary>
   Public Shared Function UpdatableRowsSql(ByVal oBS As BindingSource, _
                                     Optional ByVal cKeyField As String = "", _
                                     Optional ByVal cFldList As String = "", _
                                     Optional ByVal bExclude As Boolean = False, _
                                     Optional ByVal tblNm As String = "", _
                                     Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As List(Of String)

      Dim lst As List(Of String) = Nothing
      Dim updRows As List(Of Integer) = Nothing
      updRows = UpdatableList(oBS, dbType)
      If updRows IsNot Nothing Then

         Dim oTBL As DataTable = CommonAll.GetDataTableFromBs(oBS)
         If IsEmpty(cKeyField) Then cKeyField = DExtendedProps.GetProperties(oTBL, eDataTableExtendedProperties.KeyField)
         lst = New List(Of String)
         For Each updKey As Integer In updRows
            Dim idx As Integer = oBS.Find(cKeyField, updKey)
            ' Hands the row to the builder as a DataRowView taken by index, so the BindingSource
            ' position is left alone here.
            Dim oDRV As DataRowView = oBS(idx)
            Dim cSql As String = ""
            Select Case dbType
               Case eDataBaseTyp.MDB
                  cSql = oMDB.Scripts.UpdateCommand(oBS, oDRV, cKeyField, cFldList, bExclude, tblNm)
                  lst.Add(cSql)
               Case eDataBaseTyp.SQLServer
                  cSql = oSQL.Scripts.UpdateCommand(oBS, oDRV, cKeyField, cFldList, bExclude, tblNm)
                  lst.Add(cSql)

               Case eDataBaseTyp.MySQL

            End Select
         Next
      End If
      Return lst

   End Function


   ''' <summary>
   ''' Reads the DataTable straight from DataSource without calling EndEdit, so an edit still
   ''' pending on the current row is not yet Modified and is skipped.
   ''' </summary>
   Public Shared Function SaveDetect(ByVal bs As BindingSource, ByVal cKeyFld As String) As Boolean

      If (bs.Count > 0) Then
         Dim oTBL As DataTable = bs.DataSource
         Dim oView As New DataView(oTBL)

         oView.RowStateFilter = DataViewRowState.ModifiedCurrent
         Dim oUpdtSQl As sUpdateSQL
         oUpdtSQl = New sUpdateSQL
         oUpdtSQl.TABLEc = "Session_Students"
         Dim counter As Integer = 0
         For counter = 0 To oView.Count - 1
            ' Each modified row is written back to Session_Students by its id column, setting roll
            ' and Status after NulRpl has handled any null values.
            Dim cWhereSave As String = cKeyFld & " = " & oView(counter)(cKeyFld).ToString()
            oUpdtSQl.WHEREc = " id =" & oView(counter)("id").ToString()
            oUpdtSQl.SETc = "roll = " & oLIB.Numbers.NulRpl(oView(counter)("roll")).ToString & ", Status = " & oLIB.Numbers.NulRpl(oView(counter)("Status")).ToString()
            oUpdtSQl.Run()
         Next
         ' True when at least one row was written. For an empty source the function reaches its
         ' end without a Return and so yields False, the Boolean default.
         Return (oView.Count > 0)
      End If

   End Function
   ''' <summary>
   ''' Returns every generated UPDATE statement as one text, one statement per line, without running
   ''' any of them. With no rows, the builder's empty text is returned.
   ''' </summary>
   Public Shared Function Update(ByVal oBS As BindingSource, _
                                    Optional ByVal cKeyField As String = "", _
                                    Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
      Dim cmd As String = Nothing
      If cmd Is Nothing Then
         Dim IsUPDt As Boolean = True
         Dim b As New System.Text.StringBuilder
         If oBS.Count > 0 Then
            oBS.EndEdit()
            Dim oTBL As DataTable = CommonAll.GetDataTableFromBs(oBS)
            If IsEmpty(cKeyField) Then cKeyField = DExtendedProps.GetProperties(oTBL, eDataTableExtendedProperties.KeyField)
            Dim oView As New DataView(oTBL)
            oView.RowStateFilter = DataViewRowState.ModifiedCurrent
            Dim cCurrRow As Integer = oBS.Position
            Dim isLastInsert As Boolean = False
            For i As Integer = 0 To oView.Count - 1
               ' Finds the row in the BindingSource by its key value from the view, because view
               ' indexes and binding positions need not line up.
               Dim idx As Integer = oBS.Find(cKeyField, oView(i)(cKeyField))
               oBS.Position = idx
               Select Case dbType
                  Case eDataBaseTyp.MDB
                     cmd = oMDB.Scripts.UpdateCommand(oBS, cKeyField)
                  Case eDataBaseTyp.SQLServer
                     cmd = oSQL.Scripts.UpdateCommand(oBS, cKeyField)
                  Case eDataBaseTyp.MySQL
               End Select
               b.AppendLine(cmd)
            Next
            ' Moves back to the row that was current before the statements were generated.
            oBS.Position = cCurrRow

         End If
         cmd = b.ToString
      End If
      Return cmd
   End Function

End Class
End Namespace
