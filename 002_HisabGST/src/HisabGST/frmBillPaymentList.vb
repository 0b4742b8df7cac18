' Shows a vendor's bills that still have a due balance, lets the user tick some of them, and
' spreads a payment amount across the ticked bills. The caller must set myVendorID, myjournalGUID
' and myAmount before the form loads, because Load builds its query from the vendor ID and both
' event handlers work out the unallocated remainder from the other two. Each selection change
' compares the ticked dues with that remainder to colour the total and to enable the save button.
' Clicking the button records one allocation per ticked bill through a stored procedure and then
' closes the form; Enter clicks the button and Escape closes the form.
Imports HisabSys
Imports HisabSys.oLIB

Namespace HisabGST
Public Class frmBillPaymentList

    ''' <summary>
    ''' Holds the query result so the grid binds to it rather than to the raw data source.
    ''' </summary>
    Dim obs As New BindingSource

    Private _myjournalGUID As String = ""
    Private _myVendorID As Integer = 0
    Private _myAmount As Decimal = 0
    Private _myChoice As String = ""

    Property myChoice() As String
        Get
            Return _myChoice
        End Get
        Set(ByVal value As String)
            _myChoice = value
        End Set
    End Property

    Public Property myjournalGUID() As String
        Get
            Return _myjournalGUID
        End Get
        Set(ByVal value As String)
            _myjournalGUID = value
        End Set
    End Property

    Public Property myVendorID() As Integer
        Get
            Return _myVendorID
        End Get
        Set(ByVal value As Integer)
            _myVendorID = value
        End Set
    End Property

    Public Property myAmount() As Decimal
        Get
            Return _myAmount
        End Get
        Set(ByVal value As Decimal)
            _myAmount = value
        End Set
    End Property


    Private Sub frmBillPaymentList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True

            ' Only bills for this vendor that still have a positive due are listed, oldest journal
            ' date first.
            obs.DataSource = DataMaster.oSQL.openQuery("select due as amount,journal_dt,voucher_id,journalGUID From BillPaymentList Where CrAccID=" + _myVendorID.ToString.ToSave + " and due>0 ORDER BY journal_dt", eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = obs
            End With
            Label1.Text = ""
            ' Saving stays unavailable until the first selection change turns the button on.
            btnExit.Enabled = False
            GridControl1.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one element per selected row handle, in the order GetSelectedRows gives them, so two
    ''' calls with different field names yield parallel arrays. Group rows give -1, and an empty
    ''' selection gives a zero-length array.
    ''' </summary>
    Private Function GetSelectedValues(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView,
        ByVal fieldName As String) As Object()

        ' Get the indexes of the selected rows. 
        Dim selectedRowHandles = view.GetSelectedRows()

        ' The array holding the selected values. 
        Dim selectedValues(selectedRowHandles.Length - 1) As Object

        ' Obtain the selected values by passing the fieldName to the IDataRecord.Item indexer. 
        For i As Integer = 0 To selectedRowHandles.Length - 1 Step 1
            Dim rowHandle As Integer = selectedRowHandles(i)
            If Not Me.GridView1.IsGroupRow(rowHandle) Then
                selectedValues(i) = view.GetRowCellValue(rowHandle, fieldName)
            Else
                selectedValues(i) = -1
            End If

        Next
        Return selectedValues
    End Function

    Private Sub InsertIntoBillWisePayment(ByVal LcJournalGuid As String, ByVal LcAdjJournalGUId As String, ByVal LdAdjAmount As Decimal)
        Try
            ' After the call, entry 0 is read back as a boolean outcome and entry 2 as message
            ' text. The three input parameters are appended after whatever this collection already
            ' holds.
            Dim lstParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim LpJournalGUID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, LcJournalGuid, ParameterDirection.Input)
            Dim LpAdjJournalGUId As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjJournalGUId", SqlDbType.Char, LcAdjJournalGUId, ParameterDirection.Input)
            Dim LpAdjAmount As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjAmount", SqlDbType.Decimal, LdAdjAmount, ParameterDirection.Input)
            lstParam.Add(LpJournalGUID)
            lstParam.Add(LpAdjJournalGUId)
            lstParam.Add(LpAdjAmount)

            Call DataMaster.oSQL.Paramertic.RunStored("usp_InsertBillWisePayment", eConnString.BussinessOrData, lstParam, -100)

            '' Display the result of the operations to the end-user
            If (CType(lstParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False) Then
                MessageBox.Show(lstParam(2).Value.ToString)
                Return
            Else
                Return
            End If
        Catch EX As Exception
            HisabError.clsCommon.ShowError(EX)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Dim values() As Object = GetSelectedValues(GridView1, "journalGUID")
        Dim amount() As Object = GetSelectedValues(GridView1, "amount")
        ' The SUM is DBNull when nothing has yet been allocated against this payment journal, so
        ' the remainder is then the full amount.
        Dim AmtPaid As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(AdjAmount) FROM BillWisePayments WHERE journalGUID = " + _myjournalGUID.ToString.ToSave, eConnString.BussinessOrData)

        Dim Amount_to_paid As Decimal = _myAmount
        If IsDBNull(AmtPaid) Then
            Amount_to_paid = _myAmount
        Else
            Amount_to_paid = _myAmount - AmtPaid
        End If

        Dim AmtTaken As Decimal = 0
        If values.Length > 0 Then
            ' Bills are filled in selection order. For example, with a remainder of 1000 and
            ' ticked dues of 600, 300 and 500, the code records 600 and then 300, which leaves
            ' 100. The third bill gets the remaining 100, and any later rows are skipped because
            ' the remainder is then 0.
            For i As Integer = 0 To values.Length - 1 Step 1
                AmtTaken = Convert.ToDecimal(amount(i))
                If Amount_to_paid >= AmtTaken Then
                    InsertIntoBillWisePayment(_myjournalGUID, values(i).ToString(), AmtTaken)
                    Amount_to_paid = Amount_to_paid - AmtTaken
                ElseIf Amount_to_paid <> 0 And Amount_to_paid < AmtTaken Then
                    InsertIntoBillWisePayment(_myjournalGUID, values(i).ToString(), Amount_to_paid)
                    Amount_to_paid = 0
                End If
            Next
        End If
        ' The form closes even if an insert failed, since errors are only shown inside
        ' InsertIntoBillWisePayment.
        Me.Close()
    End Sub

    Private Sub GridView1_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        Dim amount() As Object = GetSelectedValues(GridView1, "amount")
        ' The remainder is queried again on every selection change, so allocations saved elsewhere
        ' are reflected each time.
        Dim AmtPaid As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(AdjAmount) FROM BillWisePayments WHERE journalGUID = " + _myjournalGUID.ToString.ToSave, eConnString.BussinessOrData)

        Dim Amount_to_paid As Decimal = _myAmount
        If IsDBNull(AmtPaid) Then
            Amount_to_paid = _myAmount
        Else
            Amount_to_paid = _myAmount - AmtPaid
        End If

        Dim AmtTaken As Decimal = 0
        Dim amounttoSave As Decimal = 0

        If amount.Length > 0 Then
            For i As Integer = 0 To amount.Length - 1 Step 1
                amounttoSave = amounttoSave + Convert.ToDecimal(amount(i))
            Next
        End If

        ' The button is disabled while the ticked total is below the remainder. When every row is
        ' ticked, it is enabled, so a payment larger than all dues can still be saved.
        If Amount_to_paid > amounttoSave Then
            Label1.ForeColor = System.Drawing.Color.Red
            ' For example, with a remainder of 1000 and ticked dues totalling 800 while unticked
            ' rows remain, the label turns red and saving is blocked.
            If GridView1.RowCount > GridView1.SelectedRowsCount Then
                btnExit.Enabled = False
            Else
                btnExit.Enabled = True
            End If
        Else
            Label1.ForeColor = System.Drawing.Color.Green
            btnExit.Enabled = True
        End If
        ' Shows the ticked total with two decimals and group separators.
        Label1.Text = amounttoSave.ToString("N2")

    End Sub



    Private Sub frmBillPaymentList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview set in Load lets the form see these keys before the grid does. PerformClick
        ' has no effect while the button is disabled.
        If e.KeyChar = ChrW(Keys.Return) Then
            btnExit.PerformClick()

        End If
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
