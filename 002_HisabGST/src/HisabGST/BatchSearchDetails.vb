' Shows the details of one item-transaction row, chosen by myHID, in read-only style text boxes
' when the form loads, then on a button click reports which voucher type the row belongs to. The
' load reads from the previous-year connection or the current data connection, depending on
' myJournalGUID. The button handler needs that load to have filled oBS first, and it also queries
' journal entries for the same GUID.
Imports HisabGST.ModuleMain1
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB

Namespace HisabGST
Public Class BatchSearchDetails
    Dim oBS As New BindingSource
    Dim obsJournal As New BindingSource

    ''' <summary>
    ''' Along with myHID, myJournalGUID should be set before the form is shown: the literal
    ''' "olditemtran" switches the load to the previous-year database, and a 36-character value
    ''' enables the journal lookup.
    ''' </summary>
    Public Property myHID As Long = 0
    Public Property myJournalGUID As String = ""
    Private Sub BatchSearchDetails_Load(sender As Object, e As EventArgs) Handles Me.Load


        If myJournalGUID = "olditemtran" Then
            oBS.DataSource = oSQL.openQuery("select * from currentitemtran where hID = " & myHID.ToString, oOPTION1.ConnPreviousYear, Nothing, -100)
        Else
            oBS.DataSource = oSQL.openQuery("select * from currentitemtran where hID = " & myHID.ToString, eConnString.BussinessOrData, -100)
        End If

        ' Every field below comes from oBS.Current, which is the first row the query returned.
        txtProductName.Text = oSQL.Run.GetValue("SELECT nm FROM Items WHERE hID = " & oBS.Current("ItemID").ToString, eConnString.BussinessOrData)

        txtBatch.Text = oBS.Current("batch").ToString
        txtMrpAll.Text = oBS.Current("mrpall").ToString
        txtQty.Text = oBS.Current("qty").ToString
        txtFree.Text = oBS.Current("freeqty").ToString
        txtTotQty.Text = oBS.Current("totqty").ToString
        txtIDiscPer.Text = oBS.Current("idiscPercent").ToString
        txtTDiscPer.Text = oBS.Current("TradeDiscPercent").ToString
        TxtExtraDiscount.Text = oBS.Current("SplDiscAmt").ToString
        txtBillRate.Text = oBS.Current("billRate").ToString
        txtEDAmt.Text = oBS.Current("EDamt").ToString
        TxtTaxPercent.Text = oBS.Current("TaxPercent").ToString
        txtMyBatch.Text = oBS.Current("batch").ToString
        dtExpDt.Value = oBS.Current("expdt")

    End Sub
    Private Sub btnOpenBatchDetails_Click(sender As Object, e As EventArgs) Handles btnOpenBatchDetails.Click
        ' The guard needs at least one loaded row and a GUID exactly 36 characters long, the
        ' length of a hyphenated GUID string. "olditemtran" has 11 characters, so previous-year
        ' rows stop here.
        If oBS.Count > 0 Then
            If Not myJournalGUID.ToString.Length = 36 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' This keeps only journal rows with dr_side = 0 whose entry type is Sales, SalesReturn,
        ' Purchase or PurchaseReturn.
        obsJournal.DataSource = oSQL.openQuery("select hID,EntryType,dr_side,voucher_id from journal where (entrytype='Sales' or entrytype='SalesReturn' or entrytype='Purchase' or entrytype='PurchaseReturn') and dr_side=0 and journalGUID = " & oLIB.Strings.ToSave(myJournalGUID.ToString), eConnString.BussinessOrData, -100)

        Dim mEntryType As String = ""
        Dim mVoucher As String = ""

        ' The type and voucher number come from the item row in oBS; obsJournal is used only for
        ' its row count in the Case Else message.
        mEntryType = oBS.Current("entrytype").ToString
        mVoucher = oBS.Current("voucher_id").ToString

        Select Case mEntryType
            Case "Sales"
                MessageBox.Show("It is sales Voucher No : " & mVoucher)
            Case "SalesReturn"
                MessageBox.Show("It is SalesReturn Voucher No : " & mVoucher)
            Case "Purchase"
                MessageBox.Show("It is Purchase Voucher No : " & mVoucher)
            Case "PurchaseReturn"
                MessageBox.Show("It is PurchaseReturn Voucher No : " & mVoucher)
            Case Else
                MessageBox.Show("It is Un Defined " & obsJournal.Count.ToString)
        End Select
        Me.Focus()

    End Sub
End Class
End Namespace
