' Lets the user review HSN codes per tax rate and write edited codes and descriptions back to the
' items and ItemHSN tables. Loading fills the grid from items joined to tax values (ListMaster
' group 8) and existing ItemHSN descriptions. The fill button empties ItemHSN and reloads with
' blank descriptions. Saving walks the form-level DataTable bound to the grid, renames item HSNs,
' then updates or inserts ItemHSN rows and removes codes no item uses.
Imports HisabSys
Imports HisabSys.Strings
Imports HisabSys.oLIB
Imports HisabGST.HisabError
Namespace HisabGST
Public Class frmItemHSN
    Inherits HisabSys.oFormBase
    Dim obs As New BindingSource()
    Dim strID As Integer = 0
    ''' <summary>
    ''' Shared by load, fill and save: both loaders replace it and rebind the grid, and save reads
    ''' whatever rows it holds.
    ''' </summary>
    Dim dt As New DataTable
    Private Sub frmItemHSN_DE() Handles MyBase.DE
        Try
            Me.CancelButton = btnExit
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmItemHSN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            dt.Clear()
            ' One row per distinct HSN and tax pair among items with is_ledger below 2. A tax
            ' outside group 8 gives null TaxPercent and TaxID, and an HSN absent from ItemHSN
            ' gives null nm and NewHSN.
            dt = DataMaster.oSQL.openQuery("select distinct items.hsn,a.listvalue as TaxPercent,ltrim(rtrim(ItemHSN.description)) as nm,ItemHSN.hsn as NewHSN,a.hID as TaxID from items
                                            left outer join
                                            (select listvalue,hID from ListMaster WHERE underGroupID=8) a
                                            on items.taxID=a.hID left outer join ItemHSN on items.hsn=ItemHSN.hsn
                                            where items.is_ledger<2 order by listValue,hsn", eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = dt

            End With
            GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
        Try
            ' Every stored description is removed here and comes back only when save runs.
            DataMaster.oSQL.Run.NonQuery("delete from itemHSN", -100)
            dt.Clear()
            ' NewHSN starts equal to the current code, so saving an unedited row leaves item codes
            ' as they were.
            dt = DataMaster.oSQL.openQuery("select distinct items.hsn,a.listvalue as TaxPercent,'' as nm,items.hsn as NewHSN,a.hID as TaxID from items
                                            left outer join
                                            (select listvalue,hID from ListMaster WHERE underGroupID=8) a
                                            on items.taxID=a.hID 
                                            where items.is_ledger<2 order by listValue,hsn", eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = dt
            End With
            GridControl1.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        Try
            If dt.Rows.Count > 0 Then
                Dim oSQLu As New sUpdateSQL
                For Each dr As DataRow In dt.Rows
                    oSQLu.TABLEc = "items"
                    oSQLu.SETc = GetExpr("HSN", dr("NewHSN").ToString().Trim)
                    ' The tax test mirrors the load join. For a row with hsn "1001" and null
                    ' TaxID, it matches items coded "1001" whose taxID is null or not a group-8
                    ' ID.
                    oSQLu.WHEREc = "ltrim(rtrim(hsn))=" & dr("hsn").ToString.Trim.ToSave & If(IsDBNull(dr("TaxID")), " And (TaxID is null or TaxID not in (select hID from ListMaster WHERE underGroupID=8 and hID is not null))", " And TaxID=" & dr("TaxID").ToString)
                    DataMaster.oSQL.Run.UpdateCommand(oSQLu.GetSql, eConnString.BussinessOrData)
                    ' Counting existing ItemHSN rows for the new code chooses between updating and
                    ' inserting.
                    Dim intCnt As Integer = DataMaster.oSQL.Run.GetCount("ItemHSN",
                                                          "hsn",
                                                          eConnString.BussinessOrData,
                                                          "hsn= " & dr("NewHSN").ToString.Trim.ToSave)
                    If intCnt > 0 Then
                        oSQLu.TABLEc = "ItemHSN"
                        ' A null rate is written as the literal NULL.
                        oSQLu.SETc = GetExpr("description", dr("nm").ToString.Trim) & "," & GetExpr("gstpercent", If(IsDBNull(dr("TaxPercent")), "NULL", dr("TaxPercent").ToString.Trim), eDataType.Numeric)
                        oSQLu.WHEREc = "ltrim(rtrim(hsn))=" & dr("NewHSN").ToString.Trim.ToSave
                        DataMaster.oSQL.Run.UpdateCommand(oSQLu.GetSql, eConnString.BussinessOrData)
                    Else
                        DataMaster.oSQL.Run.InsertCommand("ItemHSN", "hsn,description,gstpercent", dr("NewHSN").ToString.Trim.ToSave & "," & dr("nm").ToString.Trim.ToSave & "," & If(IsDBNull(dr("TaxPercent")), "NULL", dr("TaxPercent").ToString), eConnString.BussinessOrData)
                    End If
                Next

                Dim strTable As String = "ItemHSN"
                ' The inner null filter matters, since NOT IN against a list containing null
                ' matches no rows and would delete nothing.
                Dim strWhere As String = "hsn not in (select distinct hsn from items where hsn is not null)"
                DataMaster.oSQL.Run.DeleteCommand(strTable, strWhere, eConnString.BussinessOrData)
            End If
            ' Shown even when the table had no rows.
            MessageBox.Show("Completed Successfully")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
End Class
End Namespace
