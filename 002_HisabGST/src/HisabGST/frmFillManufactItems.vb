Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmFillManufactItems
    Inherits oFormBase
    Dim obs As BindingSource = New BindingSource()
    Dim strID As Integer = 0
    Dim dt As DataTable = New System.Data.DataTable()
    Private _myItemName As String = ""
    Public Property myItemName() As String
        Get
            Return _myItemName
        End Get
        Set(ByVal value As String)
            _myItemName = value
        End Set
    End Property
    Private _myItemID As Integer = 0
    Public Property myItemID() As Integer
        Get
            Return _myItemID
        End Get
        Set(ByVal value As Integer)
            _myItemID = value
        End Set
    End Property
    Private Sub frmFillManufactItems_DE() Handles MyBase.DE
        Try
            Me.CancelButton = btnExit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmFillManufactItems_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            dt.Clear()
            ' Every item starts at quantity 0.00, so only rows the user fills in pass the save
            ' check.
            dt = DataMaster.oSQL.openQuery("SELECT nm,0.00 as qty,hID from ItemsList ORDER BY nm", eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = dt
            End With

            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        Try
            ' Runs before any insert, so a save with no quantity above zero leaves the item with
            ' no composition. Every row of the table is written back, also those a filter hides.
            DataMaster.oSQL.Run.NonQuery("delete from CompositeItems where MasterItemHID = " + _myItemID.ToString, eConnString.BussinessOrData, -100)
            Dim xQty As Decimal = 0
            For Each dr As DataRow In dt.Rows
                ' A blank qty counts as 0, so its row is skipped and the rows after it are still
                ' written.
                xQty = Val(dr("qty").ToString)
                If xQty > 0 Then
                    Try
                        DataMaster.oSQL.Run.InsertCommand("CompositeItems", "MasterItemHID,ChildItemHID,qty", _myItemID.ToString + "," + dr("hID").ToString + "," + dr("qty").ToString)
                    Catch ex As Exception
                        ' A failed insert shows its error and the loop goes on to the next row.
                        HisabError.clsCommon.ShowError(ex)
                    End Try
                End If
            Next
            Me.Close()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim sWhere As String = ""
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            ' Doubling single quotes keeps a fragment like Bob's inside the literal as 'Bob''s'.
            sWhere = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%' AND nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            sWhere = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            sWhere = "where nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            sWhere = ""
        End If
        ' The rows found are shown from the table already loaded, so quantities typed before
        ' stay, and the save still writes the rows that the filter hides.
        If Len(sWhere) > 0 Then
            Dim found = DataMaster.oSQL.openQuery("SELECT nm,0.00 as qty,hID from ItemsList " + sWhere + " ORDER BY nm", eConnString.BussinessOrData, -100).Rows.Cast(Of DataRow).Select(Function(r) r("hID").ToString)
            dt.DefaultView.RowFilter = "hID IN (" & String.Join(",", found.DefaultIfEmpty("-1")) & ")"
        Else
            dt.DefaultView.RowFilter = ""
        End If
        GridControl1.Focus()
    End Sub
End Class
End Namespace
