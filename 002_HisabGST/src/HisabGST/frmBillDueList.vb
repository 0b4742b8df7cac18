' Lists a customer's bills that still have an amount due, oldest first, and lets the user choose
' which of them a payment journal settles. The caller sets myCustomerguid, myjournalGUID and
' myAmount before the form loads. Load queries the dues by customer. Each selection change totals
' the chosen dues and decides whether btnExit is enabled. Clicking btnExit spreads the payment's
' unapplied remainder over the selected bills through usp_InsertBillWisePayment. Both handlers
' work out that remainder the same way: myAmount minus whatever BillWisePayments already records
' against the journal.
Imports DevExpress.XtraGrid.Views.Grid
Imports HisabSys
Imports DevExpress.Data

Namespace HisabGST
Public Class frmBillDueList
    Dim obs As New BindingSource
    Private _myjournalGUID As String = ""
    Private _myCustomerguid As String = ""

    ''' <summary>
    ''' Assigning Nothing to a Decimal gives 0, so an unset amount allocates nothing.
    ''' </summary>
    Private _myAmount As Decimal = Nothing

    Private _myChoice As String = ""

    Public Property myChoice() As String
        Get
            Return _myChoice
        End Get
        Set(value As String)
            _myChoice = value
        End Set
    End Property

    Public Property myjournalGUID() As String
        Get
            Return _myjournalGUID
        End Get
        Set(value As String)
            _myjournalGUID = value
        End Set
    End Property
    Public Property myCustomerguid() As String
        Get
            Return _myCustomerguid
        End Get
        Set(value As String)
            _myCustomerguid = value
        End Set
    End Property
    Public Property myAmount() As Decimal
        Get
            Return _myAmount
        End Get
        Set(value As Decimal)
            _myAmount = value
        End Set
    End Property

    Private Sub frmBillDueList_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmBillDueList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' Only rows with due above zero are loaded, and the due column is aliased as amount,
            ' which the selection code reads.
            obs.DataSource = DataMaster.oSQL.openQuery("select due as amount,journal_dt,voucher_id,journalGUID From BillDueList Where DrAccID=" & oLIB.Strings.ToSave(_myCustomerguid) & " and due>0 ORDER BY journal_dt", eConnString.BussinessOrData, -100)

            With GridControl1
                .DataSource = obs
            End With

            Label1.Text = ""
            ' The button stays disabled until a selection change passes the check in
            ' GridView1_SelectionChanged.
            btnExit.Enabled = False
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns one value per selected row handle, in the order GetSelectedRows gives them, so the
    ''' journalGUID and amount arrays built from two calls line up index by index.
    ''' </summary>
    Private Function GetSelectedValues(ByVal view As GridView, ByVal fieldName As String) As Object()
        Dim selectedRowsHandles() As Integer = view.GetSelectedRows()
        Dim selectedValues(selectedRowsHandles.Length - 1) As Object

        For i As Integer = 0 To selectedRowsHandles.Length - 1
            Dim rowHandle As Integer = selectedRowsHandles(i)
            If Not GridView1.IsGroupRow(rowHandle) Then
                selectedValues(i) = view.GetRowCellValue(rowHandle, fieldName)

            Else
                ' Group rows get -1 so the array keeps the same length as the handle list.
                selectedValues(i) = -1
            End If
        Next
        Return selectedValues
    End Function

    Private Sub InsertIntoBillWisePayment(LcJournalGuid As String, LcAdjJournalGUId As String, LdAdjAmount As Decimal)
        Try

            Dim params As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim paramJournalGuid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, LcJournalGuid, ParameterDirection.Input)
            Dim paramAdjJournalGUId As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjJournalGUId", SqlDbType.Char, LcAdjJournalGUId, ParameterDirection.Input)
            Dim ParamAdjAmount As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjAmount", SqlDbType.Decimal, LdAdjAmount, ParameterDirection.Input)
            params.Add(paramJournalGuid)
            params.Add(paramAdjJournalGUId)
            params.Add(ParamAdjAmount)

            DataMaster.oSQL.Paramertic.RunStored("usp_InsertBillWisePayment", eConnString.BussinessOrData, params, -100)

            ' When the first parameter in the collection comes back false, the value of the third
            ' one is shown as a message; otherwise nothing further happens.
            If CType(params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(params(2).Value.ToString)
            Else

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click

        Dim lcJournalGuid() As Object = GetSelectedValues(GridView1, "journalGUID")
        Dim ldSelectedAmount() As Object = GetSelectedValues(GridView1, "amount")

        ' SUM over no matching rows returns DBNull, which is handled below.
        Dim LdAdjAmount = DataMaster.oSQL.Run.GetValue("SELECT SUM(AdjAmount) FROM BillWisePayments WHERE journalGUID = " & oLIB.Strings.ToSave(_myjournalGUID.ToString), eConnString.BussinessOrData)
        Dim LdAmount = _myAmount
        If IsDBNull(LdAdjAmount) Then
            LdAmount = _myAmount
        Else
            ' Example: a payment of 1000 with 200 already adjusted leaves 800 to allocate.
            LdAmount = _myAmount - LdAdjAmount
        End If

        Dim tmp As Decimal = 0.00

        If lcJournalGuid.Length > 0 Then

            For i As Integer = 0 To lcJournalGuid.Length - 1

                tmp = Convert.ToDecimal(ldSelectedAmount(i))

                ' Bills are filled greedily in selection order. With 800 remaining and selected
                ' dues of 500 and 400, the first gets 500 (300 left) and the second gets 300 (0
                ' left). Any later bill matches neither branch and gets no row.
                If LdAmount >= tmp Then
                    'Remaining amount covers this bill, adjust it fully

                    InsertIntoBillWisePayment(_myjournalGUID, lcJournalGuid(i).ToString, tmp)

                    LdAmount = LdAmount - tmp

                ElseIf LdAmount <> 0 And LdAmount < tmp Then

                    ' A partial adjustment uses up the remainder, so no later bill is touched.
                    InsertIntoBillWisePayment(_myjournalGUID, lcJournalGuid(i).ToString, LdAmount)

                    LdAmount = 0.00

                End If
            Next

        End If


        ' The form closes even when nothing was selected or allocated.
        Close()
    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        Dim amt() As Object = GetSelectedValues(GridView1, "amount")

        ' The remaining amount is recomputed from the database on every selection change, the same
        ' way btnExit_Click does.
        Dim dd = DataMaster.oSQL.Run.GetValue("SELECT SUM(AdjAmount) FROM BillWisePayments WHERE journalGUID = " & oLIB.Strings.ToSave(_myjournalGUID.ToString), eConnString.BussinessOrData)
        Dim amt1 = _myAmount
        If IsDBNull(dd) Then
            amt1 = _myAmount
        Else
            amt1 = _myAmount - dd
        End If

        Dim damt As Decimal = 0.00
        If amt.Length > 0 Then
            For mi As Integer = 0 To amt.Length - 1
                damt += Convert.ToDecimal(amt(mi))
            Next
        End If

        ' If the remainder exceeds the selected total, the label turns red and the button is
        ' enabled only once every row is selected. Example: 800 remaining, 500 selected, 2 of 3
        ' rows chosen means the button is disabled.
        If amt1 > damt Then
            Label1.ForeColor = Color.Red
            If GridView1.RowCount > GridView1.SelectedRowsCount Then
                btnExit.Enabled = False
            Else
                btnExit.Enabled = True
            End If
        Else
            Label1.ForeColor = Color.Green
            btnExit.Enabled = True
        End If

        ' The label shows the selected total, not the remainder.
        Label1.Text = damt.ToString("N2")
    End Sub

    Private Sub frmBillDueList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        ' KeyPreview, set in Load, lets these keys reach the form. Enter goes through the button's
        ' own click handler, and Escape closes without allocating.
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnExit.PerformClick()
        End If

        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If


    End Sub

End Class
End Namespace
