' Links opening-stock items to the purchase bills they came from. The Create button rebuilds the
' OpeningItems table from the item transactions of journal 1 and fills in item names. Search lists
' the OpeningItems rows that still have no vendor. Find matches those rows by name and MRP against
' the purchase ledger in the database of the company code entered. Save writes the matched bill
' number, bill date and vendor back to each row, using the rows Find loaded, so Find must run
' before Save. The Stock and OpPurchase tables and CompanyID are shared between these handlers.
Imports DevExpress.Printing.Core
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports HisabSys
Imports HisabSys.Controls
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Msg

Namespace HisabGST
Public Class frmOpeningStockTag
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Dim Stock As New DataTable
    ''' <summary>
    ''' Holds the rows matched by Find; Save reads from it, so it stays empty until Find has loaded
    ''' data.
    ''' </summary>
    Dim OpPurchase As New DataTable
    ''' <summary>
    ''' Set by Find from the text box; Save checks its length before writing anything.
    ''' </summary>
    Dim CompanyID As String = ""
    Private Sub frmOpeningStockTag_DE() Handles MyBase.DE
        Try

            ' Makes the Escape key press btnExit.
            Me.CancelButton = btnExit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmOpeningStockTag_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GridControl1.Visible = False
            btnSaveDetails.Visible = False
            Dim Count As Integer
            Count = CInt(oSQL.Run.GetValue("SELECT COUNT(ID) FROM OpeningItems", eConnString.BussinessOrData))
            ' The rebuild deletes every row, so it is offered only while OpeningItems is empty.
            If Count > 0 Then
                btnCreateOpeningItems.Visible = False
            Else
                btnCreateOpeningItems.Visible = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        GridControl1.Visible = True
        btnSaveDetails.Visible = True
        Stock.Clear()
        Dim sql As String = ""
        ' Rows that Save has already given a vendor drop out of this list.
        sql = "SELECT ID,hID,nm,batch,mrpall,billno,bill_date,vendor from OpeningItems where vendor is null"

        Stock = oSQL.openQuery(sql, eConnString.BussinessOrData, -100)

        GridControl1.DataSource = Stock
        GridControl1.Focus()
        lblRecords.Text = Stock.Rows.Count.ToString() + " records"
    End Sub

    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        ' Without a three-character code set by Find, the click does nothing.
        If Len(CompanyID) = 3 Then
            btnCancel.Enabled = False
            If OpPurchase.Rows.Count = 0 Then
                Msg.Show("No rows to import", Me.Text, eMsgBtns.OK, eMsgIcon.Information)
                btnCancel.Enabled = True
                Return
            End If
            ' The join in FillGrid can match one opening item to several ledger rows; each match
            ' is written in turn, so the last one for an ID decides its bill and vendor.
            For Each dr As DataRow In OpPurchase.Rows
                UpdateOpeningItems(dr.Item("ID"), dr.Item("nm").ToString(), dr.Item("mrpall"), CStr(dr.Item("voucher_id")), CDate(dr.Item("journal_dt")), CStr(dr.Item("CrAcNm")))
            Next
            MessageBox.Show("Completed successfully")
            btnCancel.Enabled = True
        End If
    End Sub

    Private Sub UpdateOpeningItems(ID As Integer, nm As String, mrp As Decimal, voucher_id As String, journal_dt As Date, VendorName As String)

        Dim up As New sUpdateSQL
        up.TABLEc = "OpeningItems"
        up.SETc = GetExpr("billno", voucher_id, eDataType.Strings) & "," & GetExpr("bill_date", journal_dt, eDataType.DateSQL) & "," & GetExpr("vendor", VendorName, eDataType.Strings)
        ' The SET clause holds three typed assignments, and the update is keyed by the row ID
        ' alone.
        up.WHEREc = "ID = " & ID.ToString()
        Try
            ' A failed update is reported, and the loop goes on with the next row.
            oSQL.Run.UpdateCommand(up.GetSql())
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MessageBox.Show("Stack Trace: " + vbNewLine + ex.StackTrace)
        Finally
        End Try
    End Sub

    Private Sub FillGrid()
        CompanyID = txtCompanyID.Text
        ' The company ID becomes part of a database name, so only letters and digits are accepted
        If Len(CompanyID) = 3 AndAlso CompanyID.All(AddressOf Char.IsLetterOrDigit) Then

            Dim sql As String = ""
            ' For example, the code A01 reads hisabA01.dbo.ItemLedgerForPurchaseBillPrint; rows
            ' must match on both name and MRP, and only items with no vendor yet are included.
            sql = "select OpeningItems.ID, OpeningItems.nm,batch,OpeningItems.mrpall, ItemLedgerForPurchaseBillPrint.CrAcNm, 
                        ItemLedgerForPurchaseBillPrint.voucher_id, ItemLedgerForPurchaseBillPrint.journal_dt
                        from OpeningItems 
                        inner join hisab" & CompanyID & ".dbo.ItemLedgerForPurchaseBillPrint on
                        OpeningItems.nm = ItemLedgerForPurchaseBillPrint.nm 
                        and OpeningItems.mrpall=ItemLedgerForPurchaseBillPrint.mrpall
                        where vendor is null"

            OpPurchase = oSQL.openQuery(sql, -100)
            GridControl1.DataSource = OpPurchase
            GridControl1.Focus()
            lblRecords.Text = OpPurchase.Rows.Count.ToString() + " records"
            MessageBox.Show("Completed successfully")

        End If

    End Sub
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        FillGrid()
    End Sub

    Private Sub btnCreateOpeningItems_Click(sender As Object, e As EventArgs) Handles btnCreateOpeningItems.Click
        ' Clears the table first so the rebuild starts from scratch rather than adding duplicate
        ' rows.
        oSQL.Run.NonQuery("delete from OpeningItems", -100)
        oSQL.Run.NonQuery("INSERT into OpeningItems (hID, batch, mrpall, referance)
                                    select ItemID,batch,mrpall,referance 
                                    from ItemTran
                                    where ItemTran.JournalID = 1", -100)
        ' Names are copied from items in a second step because the insert carries only hID. Find
        ' joins on nm, so rows left without a name never match.
        oSQL.Run.NonQuery("UPDATE
                                        OpeningItems
                                    SET
                                        OpeningItems.nm = items.nm
                                    FROM
                                        OpeningItems
                                    INNER JOIN
                                        items
                                    ON 
                                        OpeningItems.hID = items.hID", -100)
        Dim Count As Integer
        Count = CInt(oSQL.Run.GetValue("SELECT COUNT(ID) FROM OpeningItems", eConnString.BussinessOrData))
        ' If journal 1 had no item lines, the table stays empty and the button remains for another
        ' try.
        If Count > 0 Then
            btnCreateOpeningItems.Visible = False
        Else
            btnCreateOpeningItems.Visible = True
        End If
        MessageBox.Show("Completed successfully")
    End Sub
End Class
End Namespace
