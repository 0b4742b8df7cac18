' Manages the service lines of one journal, identified by myHguid. Load fills the item combo from
' active ItemsList rows and then shows the journal's saved lines. Editing the item, quantity or
' rate previews the tax and net amount, and btnAdd saves the line with the same arithmetic. Both
' add and delete reload the grid through ShowLines. Callers must set myHguid, myJournalID and
' myDrSide before showing the form, because Load already reads myHguid.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' The service lines (ItemTran) of one service bill: myDrSide 0 for a service provided (sale),
''' 1 for a service received (purchase). Each line is saved through usp_InsertItemTran.
''' </summary>
Public Class frmServiceTran

    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myCustomerID As Integer = 0
    Public Property myDrSide As Integer = 0

    ''' <summary>
    ''' CurItem rows come from this table, so the tax percent, taxID and SaleUnitID saved with a
    ''' line are the item's own values.
    ''' </summary>
    Private tblItems As DataTable

    Private Sub frmServiceTran_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            tblItems = oSQL.openQuery("SELECT hID, nm, taxID, TaxPercent, SaleUnitID FROM ItemsList WHERE is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
            With cboItem
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = tblItems
                ' With no selection, CurItem is Nothing, so TaxPercent gives 0 and btnAdd refuses
                ' to save until an item is picked.
                .SelectedIndex = -1
            End With
            ShowLines()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ShowLines()
        ' Service names come from the items table through a LEFT OUTER JOIN. A line with no
        ' matching items row still appears, with a blank name. hID is selected because btnDelete
        ' reads it from the current row.
        DataGridView1.DataSource = ParamSql.OpenTable("SELECT items.nm AS Service, ItemTran.qty AS Qty, ItemTran.billRate AS Rate, ItemTran.TaxPercent AS [Tax %], ItemTran.TaxAmt AS Tax, ItemTran.NetAmt AS Amount, ItemTran.hID" &
            " FROM ItemTran LEFT OUTER JOIN items ON ItemTran.ItemID = items.hID WHERE ItemTran.journalGUID = @journalGUID ORDER BY ItemTran.hID", oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, myHguid))
    End Sub

    Private ReadOnly Property CurItem As DataRowView
        Get
            ' TryCast gives Nothing instead of throwing when no row is selected.
            Return TryCast(cboItem.SelectedItem, DataRowView)
        End Get
    End Property

    Private Function TaxPercent() As Decimal
        ' A missing item or a null percent counts as 0%, so such a line carries no tax.
        If CurItem Is Nothing OrElse IsDBNull(CurItem("TaxPercent")) Then Return 0
        Return CDec(CurItem("TaxPercent"))
    End Function

    Private Sub ShowAmount() Handles cboItem.SelectedIndexChanged, txtQty.TextChanged, txtRate.TextChanged
        ' Val returns 0 for blank or non-numeric text, so partial input never throws. For example,
        ' qty 2 and rate 150 give a gross of 300; at 18% the tax is 54 and the net is 354.
        Dim gross As Decimal = CDec(Val(txtQty.Text)) * CDec(Val(txtRate.Text))
        lblTaxPercent.Text = TaxPercent().ToString("0.00")
        ' Tax is rounded to 2 decimals before it is added, exactly as in btnAdd, so the preview
        ' matches the saved NetAmt.
        lblNetAmt.Text = (gross + Math.Round(gross * TaxPercent() / 100, 2)).ToString("n2")
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            If CurItem Is Nothing Then
                cboItem.Focus()
                Exit Sub
            End If
            Dim qty As Decimal = CDec(Val(txtQty.Text))
            Dim rate As Decimal = CDec(Val(txtRate.Text))
            Dim gross As Decimal = qty * rate
            Dim tax As Decimal = Math.Round(gross * TaxPercent() / 100, 2)
            ' After the call, position 0 is read as the success flag and position 2 as the
            ' message. The parameters added below must therefore come after the ones this call
            ' creates.
            Dim pars As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            pars.Add(oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, myJournalID))
            pars.Add(oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, myHguid))
            pars.Add(oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, CInt(CurItem("hID"))))
            pars.Add(oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, qty))
            ' A service has no free quantity or unit conversion, so the same quantity fills every
            ' quantity field.
            pars.Add(oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, qty))
            pars.Add(oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, qty))
            pars.Add(oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, qty))
            pars.Add(oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, CurItem("SaleUnitID")))
            pars.Add(oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, CurItem("SaleUnitID")))
            pars.Add(oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, rate))
            pars.Add(oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, CurItem("taxID")))
            pars.Add(oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TaxPercent()))
            pars.Add(oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, tax))
            pars.Add(oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, gross))
            ' No discount applies, so the taxable amount equals the gross.
            pars.Add(oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, gross))
            pars.Add(oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, gross + tax))
            pars.Add(oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, myDrSide))
            pars.Add(oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by))
            pars.Add(oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0))
            pars.Add(oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1))
            pars.Add(oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2))
            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, pars, -100)
            ' A False flag only shows the message; the grid still reloads and the selection is
            ' cleared.
            If CType(pars(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(pars(2).Value.ToString)
            End If
            ShowLines()
            ' Clearing the item resets the preview's tax percent to 0 for the next line.
            cboItem.SelectedIndex = -1
            cboItem.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If DataGridView1.CurrentRow Is Nothing Then Exit Sub
            If MessageBox.Show("Want to delete this line ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The row is found by the hID column, which ShowLines must keep selecting.
                ParamSql.Execute("DELETE FROM ItemTran WHERE hID = @hID", oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, DataGridView1.CurrentRow.Cells("hID").Value))
                ShowLines()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
