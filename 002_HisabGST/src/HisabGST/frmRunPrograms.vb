' Offers a list of maintenance routines, chosen by position in ListBox1 and started from btnRun or
' by double-clicking the list. Index 0 runs a long batch of SQL updates on the current company's
' data, rebuilds two summary views and fills NULL settings with defaults. Index 4 only rebuilds
' those views. Index 7 links sales order headers to their customers and detail rows, and
' UpdateSalesOrderDetails then copies each header's journalGUID onto its details. Indices 1, 2, 3
' and 6 open other dialogs modally, and index 2 first checks a password form; all SQL goes through
' the shared oSQL helper.
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.DialogResults
Imports HisabSys.Utility
Imports HisabSys.Controls
Imports System.Windows.Forms
Imports HisabSys.SystemData
Imports HisabGST.HisabError
Imports HisabSys.DataMaster
Namespace HisabGST
''' <summary>
''' The Case numbers in btnRun_Click are positions in ListBox1, so inserting or reordering list
''' items changes which routine each entry runs; index 5 has no Case, so choosing it does nothing.
''' </summary>
Public Class frmRunPrograms
    Inherits HisabSys.oFormBase

    Private oLookList1 As New oLookList
    ''' <summary>
    ''' Lets Escape cancel through oAEM1; if this setup throws, the error is shown and the form
    ''' still opens.
    ''' </summary>
    Private Sub frmRunPrograms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oAEM1.CancelByEsc = True
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles Escape at form level in addition to the CancelByEsc setting made on load.
    ''' </summary>
    Private Sub frmRunPrograms_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' With nothing selected, SelectedIndex is -1, which matches no Case, so the click does
    ''' nothing. The outer Try swallows anything a branch does not catch itself.
    ''' </summary>
    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click, ListBox1.DoubleClick
        Try
            Select Case ListBox1.SelectedIndex
                Case 0
                    Try
                        '-----------------------Change Counter to Standalone Counter---------------
                        Dim strDb As String = "hisab" & Company.Master.CurCode.ToString
                        Try
                            Dim dt As New DataTable
                            Dim CunterID As Integer = 0
                            ' Finds every ListMaster entry under group 2 whose trimmed,
                            ' upper-cased name is COUNTER, other than hID 77, and repoints
                            ' accDetails.id1 from each to 77. For example, an entry ' counter '
                            ' with hID 80 has its accDetails rows moved to 77. A failure here is
                            ' shown, but the batch continues.
                            dt = oSQL.openQuery("select hID,nm from ListMaster where hID<>77 and underGroupID=2 and UPPER(ltrim(rtrim(nm)))='COUNTER'", -100)
                            If dt.Rows.Count > 0 Then
                                For iRow = 0 To dt.Rows.Count - 1
                                    CunterID = dt.Rows(iRow).Item("hID")
                                    oSQL.Run.NonQuery("update accDetails set id1=77 where id1=" & CunterID.ToString, -100)
                                Next
                            End If
                        Catch ex As Exception
                            MyError.ViewSingle(ex, Nothing)
                        End Try
                        ' From here each statement runs unguarded: one that throws skips the rest
                        ' of Case 0, including the success message, because the enclosing Catch is
                        ' empty.
                        oSQL.Run.NonQuery("Update ListMaster SET nm='Nursing Home', listValue=6.0,is_inactive=0 where hID=70", -100)
                        ' Ledgers with no parent group (underGroupID 0) are attached to their
                        ' primary level.
                        oSQL.Run.NonQuery("Update acclist set underGroupID=PrimaryLavelID where underGroupID=0", -100)
                        oSQL.Run.NonQuery("Update acclist set underGroupID=9 where hID=41 and PrimaryLavelID=41", -100)
                        ' Negative opening balances are made positive and their side flipped;
                        ' dr_amt -500 with dr_side 1 becomes 500 with dr_side 0. The next update
                        ' then finds dr_amt no longer negative, so it does not flip the row back.
                        oSQL.Run.NonQuery("Update journal Set dr_amt=abs(dr_amt),dr_side= 0 where entryScreen='OpenBal' and dr_amt<0 and dr_side=1", -100)
                        oSQL.Run.NonQuery("Update journal set dr_amt=abs(dr_amt),dr_side=1 where entryScreen='OpenBal' and dr_amt<0 and dr_side=0", -100)
                        ' Caps the sold quantity at the total quantity on dr_side 0 rows; totqty
                        ' 10 with totSaleQty 12 becomes totSaleQty 10.
                        oSQL.Run.NonQuery("update itemtran set totSaleQty=totqty where totSaleQty>totqty and dr_side=0", -100)
                        ' Fixed hIDs 56 to 59 are reset as ledgers, with 57, 58 and 59 placed
                        ' under 56.
                        oSQL.Run.NonQuery("Update acclist set nm = 'Manufacturing', underGroupID = PrimaryLavelID, is_ledger = 1, is_inactive = 0 where hID=56", -100)
                        oSQL.Run.NonQuery("Update acclist set nm = 'Raw Materials Consumed', underGroupID = 56, is_ledger = 1, is_inactive = 0 where hID=57", -100)
                        oSQL.Run.NonQuery("Update acclist set nm = 'Finished Product Produced', underGroupID = 56, is_ledger = 1, is_inactive = 0 where hID=58", -100)
                        oSQL.Run.NonQuery("Update acclist set nm = 'Manufacturing Expences', underGroupID = 56, is_ledger = 1, is_inactive = 0 where hID=59", -100)
                        Try
                            ' Copies input remarks onto dr_side 0 ItemTran rows with the same item
                            ' and reference; errors in this block are shown without stopping the
                            ' batch.
                            oSQL.Run.NonQuery("update b set b.remarks = a.inputremarks 
                                                    from ItemTran b
                                                    inner join InputOutPutDifferentRemarks a
                                                    on b.ItemID = a.ItemID and b.referance=a.referance
                                                    where b.dr_side=0", -100)
                            ' NULL isvalid becomes 1 first, and the next update then sets it to 0
                            ' for rows whose item and reference appear in the subquery.
                            oSQL.Run.NonQuery("Update ItemTran set isvalid=1 WHERE isvalid is NULL", -100)
                            oSQL.Run.NonQuery("update b set b.isvalid = 0 
                                                    from ItemTran b 
                                                    inner join 
                                                    (SELECT dbo.ItemTran.ItemID,dbo.journal.EntryType, dbo.ItemTran.referance, 
                                                    dbo.ItemTran.remarks, dbo.ItemTran.isvalid 
                                                    FROM dbo.ItemTran INNER JOIN 
                                                    dbo.journal ON dbo.ItemTran.JournalID = dbo.journal.hID 
                                                    where EntryType='SalesReturn' and ItemTran.remarks='Damage' or ItemTran.remarks='Expiry') a
                                                    on b.ItemID = a.ItemID and b.referance=a.referance", -100)
                        Catch ex As Exception
                            MyError.ViewSingle(ex, Nothing)
                        End Try
                        ' Clears adjustment text on journal details that carry no adjustment
                        ' amount.
                        oSQL.Run.NonQuery("UPDATE journalDetails SET AdjDescription='',AdjReferance='' WHERE AdjAmt=0", -100)
                        ' Moves fixed ledgers under fixed parent groups, keeping underGroupID and
                        ' PrimaryLavelID equal.
                        oSQL.Run.NonQuery("Update acclist set underGroupID=31,PrimaryLavelID=31 where hID=47", -100) 'LT Loan
                        oSQL.Run.NonQuery("Update acclist set underGroupID=32,PrimaryLavelID=32 where hID in (43,44)", -100) 'Partner & Sole
                        oSQL.Run.NonQuery("Update acclist set underGroupID=33,PrimaryLavelID=33 where hID=48", -100) 'Compny 
                        oSQL.Run.NonQuery("Update acclist set underGroupID=34,PrimaryLavelID=34 where hID in (45,46)", -100) 'ST Loan
                        ' Removes item rows whose journalGUID no longer exists in journal.
                        oSQL.Run.NonQuery("delete from ItemTran where journalGUID not in (select journalGUID from journal)", -100)
                        ' Tags invalid item rows that belong to opening-stock journals as Expiry.
                        oSQL.Run.NonQuery("update ItemTran set remarks='Expiry' where isvalid=0 and JournalID in (select distinct JournalID from ItemLedger where entryScreen='OpenStock')", 5000)
                        ' Marks purchase-return item rows as invalid Expiry when their reference
                        ' matches an invalid row of journal 1.
                        oSQL.Run.NonQuery("update ItemTran set isvalid=0,remarks='Expiry' where hID in (select hID from ItemLedger WHERE entryScreen='PurchaseReturn')
                                                and referance in (SELECT referance FROM ITEMTRAN where JournalID=1 and isvalid=0)", -100)
                        oSQL.Run.NonQuery("Update acclist set nm='TCS Paid',underGroupID=12,is_ledger=1,is_inactive=0 where hID=53", -100)
                        oSQL.Run.NonQuery("Update acclist set nm='TCS Received',underGroupID=9,is_ledger=1,is_inactive=0 where hID=54", -100)
                        ' Each fixed ListMaster hID gets its name, a listValue and active status.
                        oSQL.Run.NonQuery("Update ListMaster set nm='General Wholsale With Positive Discount',listValue=7.0000,is_inactive=0 where hID=71", -100)
                        oSQL.Run.NonQuery("Update ListMaster set nm='General Wholsale With Unsigned Discount',listValue=8.0000,is_inactive=0 where hID=72", -100)
                        oSQL.Run.NonQuery("Update ListMaster set nm='General Trading GST',listValue=9.0000,is_inactive=0 where hID=73", -100)
                        oSQL.Run.NonQuery("Update ListMaster set nm='Commission Agent',listValue=12.0000,is_inactive=0 where hID=76", -100)
                        oSQL.Run.NonQuery("Update ListMaster Set underGroupID=7, nm ='N/A', is_inactive=0 where hID=90", -100)
                        ' Deletes bill-wise payments that have no remarks and whose journal no
                        ' longer exists.
                        oSQL.Run.NonQuery("DELETE From BillWisePayments Where remarks Is null And journalGUID Not In (Select journalGUID from journal)", eConnString.BussinessOrData, 10000)
                        Try
                            ' Drops ItemLedgerTotal only when sys.views lists it, so the CREATE
                            ' VIEW below does not hit an existing view. Any error in the check is
                            ' ignored and the create is still tried.
                            Dim vStatus = oSQL.Run.GetValue("select 1 from sys.views where name='ItemLedgerTotal' and type='v'")
                            If vStatus = 1 Then
                                oSQL.Run.NonQuery("DROP VIEW [ItemLedgerTotal]", eConnString.BussinessOrData, -100)
                            End If
                        Catch ex As Exception
                        End Try
                        ' Builds per-journal sums of net, gross and tax from
                        ' ItemLedgerForSaleBillPrint; if this create fails, the rest of Case 0 is
                        ' skipped.
                        oSQL.Run.NonQuery("CREATE VIEW [dbo].[ItemLedgerTotal]
                                                AS
                                                SELECT JournalID, SUM(NetAmt) AS netAmount, SUM(gross_amt) AS GrossAmt, SUM(TaxAmt) AS TaxAmount
                                                FROM dbo.ItemLedgerForSaleBillPrint
                                                GROUP BY JournalID", eConnString.BussinessOrData, 10000)
                        Try
                            Dim vStatus = oSQL.Run.GetValue("select 1 from sys.views where name='ItemLedgerReturnTotal' and type='v'")
                            If vStatus = 1 Then
                                oSQL.Run.NonQuery("DROP VIEW [ItemLedgerReturnTotal]", eConnString.BussinessOrData, -100)
                            End If
                        Catch ex As Exception

                        End Try
                        ' Same per-journal totals, taken from the sale-return print source.
                        oSQL.Run.NonQuery("CREATE VIEW [dbo].[ItemLedgerReturnTotal]
                                                AS
                                                SELECT JournalID, SUM(NetAmt) AS netAmount, SUM(gross_amt) AS GrossAmt, SUM(TaxAmt) AS TaxAmount
                                                FROM dbo.ItemLedgerForSaleReturnPrint
                                                GROUP BY JournalID", eConnString.BussinessOrData, 10000)
                        ' Each GeneralOptions update fills only a NULL setting, so running it
                        ' again leaves values that are already set unchanged.
                        oSQL.Run.NonQuery("update GeneralOptions set AutomaticDisc=0 where [AutomaticDisc] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set MailServer='mailserver.example' where [MailServer] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set CostCentre=0 where [CostCentre] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set BusinessType=1 where [BusinessType] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set BillPrefix=' ' where [BillPrefix] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set BillSuffix=' ' where [BillSuffix] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set PoPrefix=' ' where [PoPrefix] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set PoSufix=' ' where [PoSufix] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set QuotPrefix=' ' where [QuotPrefix] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set QuotSufix=' ' where [QuotSufix] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set wall_pic=' ' where [wall_pic] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set lpt_printer=' ' where [lpt_printer] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set PrinterType=' ' where [PrinterType] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set SaleBill='SaleBill1' where [SaleBill] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set ApprovalSlip='ApprovalSlip1' where [ApprovalSlip] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set CrNote='CrNote1' where [CrNote] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set PurchaseBill='PurchaseBill1' where [PurchaseBill] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set DrNote='DrNote1' where [DrNote] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set auto_backup=0 where [auto_backup] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set billRemarks=' ' where [billRemarks] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set TCSpercent=0 where [TCSpercent] IS NULL", -100)
                        oSQL.Run.NonQuery("Update acclist set nm='Addl CESS Payable/Recevable', underGroupID=20, is_ledger=1, is_inactive=0 where hID=55", -100)
                        oSQL.Run.NonQuery("Update ListGroup set is_inactive=0, nm = 'Sales Man' where hID=12", -100)
                        ' COL_LENGTH is non-NULL only while the column exists, so the drop happens
                        ' at most once. The default constraint is dropped first because SQL Server
                        ' will not drop a column that a default constraint still depends on.
                        Dim strQuery As String = "IF COL_LENGTH('dbo.company', 'CompanyGUID') IS NOT NULL
                                                BEGIN
                                                    alter table company drop constraint DF__company__Company__21D6CC45
                                                    ALTER TABLE company DROP COLUMN CompanyGUID
                                                END"
                        oSQL.Run.NonQuery(strQuery, -100)
                        oSQL.Run.NonQuery("Update ListMaster set nm='Educational Institution',listValue=10.0000,is_inactive=0 where hID=74", -100)
                        oSQL.Run.NonQuery("Update ListMaster set nm='Manufacturing',listValue=11.0000,is_inactive=0 where hID=75", -100)
                        oSQL.Run.NonQuery("Update ListMaster set nm='21-Orissa' where hID=21", -100)
                        oSQL.Run.NonQuery("Update acclist set nm='Accounts Head Bundle',underGroupID=15, is_ledger = 2, is_inactive=0 where hID=68", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set UseHiddenDiscount=0 where [UseHiddenDiscount] IS NULL", -100)
                        oSQL.Run.NonQuery("update GeneralOptions set UseBarcodeBilling=0 where [UseBarcodeBilling] IS NULL", -100)

                        ' Reached only if no statement above threw into the empty Catch.
                        MessageBox.Show("Completed Successfully")
                    Catch ex As Exception
                    End Try
                Case 1

                    Try
                        Try
                            ' Opens QueryAnaliser modally and disposes it once it closes; errors
                            ' are shown.
                            Dim obj As New QueryAnaliser
                            obj.ShowDialog()
                            obj.Dispose()
                            obj = Nothing
                        Catch ex As Exception
                            MyError.ViewSingle(ex, Nothing)
                        End Try
                    Catch ex As Exception
                    End Try
                Case 2
                    Try
                        ' myPassword is read after the dialog closes and compared with a fixed
                        ' value; on a mismatch the routine exits without opening
                        ' frmOpeningStockTag.
                        Dim frm As New frmPasswordCheck
                        frm.ShowDialog()
                        frm.Dispose()
                        If Not frm.myPassword = "<PASSWORD>" Then
                            MessageBox.Show("Wrong password")
                            Exit Sub
                        End If
                        Dim frmtemp As New frmOpeningStockTag
                        frmtemp.ShowDialog()
                        frmtemp.Dispose()
                        ' Returns focus to this form after the modal dialog closes.
                        Me.Focus()
                    Catch ex As Exception

                    End Try
                Case 3
                    Try
                        ' Opens frmSalesVsGaldatec modally and shows any error.
                        Dim frmOpeningStockTag As New frmSalesVsGaldatec
                        frmOpeningStockTag.ShowDialog()
                        frmOpeningStockTag.Dispose()
                        Me.Focus()
                    Catch ex As Exception
                        MyError.ViewSingle(ex, Nothing)
                    End Try
                Case 4
                    Try
                        ' Rebuilds the two total views. The unconditional DROP VIEW statements
                        ' that follow run in every case, so if a view is absent its DROP throws,
                        ' the rest is skipped and the error text is shown.
                        oSQL.Run.NonQuery("if EXISTS(SELECT 1 FROM sys.Objects
                                                WHERE Object_id = OBJECT_ID(N'ItemLedgerTotal')
                                                And Type = N'U')
                                                BEGIN
                                                DROP VIEW [ItemLedgerTotal]
                                                END", eConnString.BussinessOrData, -100)
                        oSQL.Run.NonQuery("if EXISTS(SELECT 1 FROM sys.Objects
                                                WHERE Object_id = OBJECT_ID(N'ItemLedgerReturnTotal')
                                                And Type = N'U')
                                                BEGIN
                                                DROP VIEW [ItemLedgerReturnTotal]
                                                END", eConnString.BussinessOrData, -100)
                        oSQL.Run.NonQuery("DROP VIEW [ItemLedgerTotal]", -100)
                        oSQL.Run.NonQuery("DROP VIEW [ItemLedgerReturnTotal]", -100)
                        oSQL.Run.NonQuery("CREATE VIEW [dbo].[ItemLedgerTotal]
                                                AS
                                                SELECT JournalID, SUM(NetAmt) AS netAmount, SUM(gross_amt) AS GrossAmt, SUM(TaxAmt) AS TaxAmount
                                                FROM dbo.ItemLedgerForSaleBillPrint
                                                GROUP BY JournalID", eConnString.BussinessOrData, -100)
                        oSQL.Run.NonQuery("CREATE VIEW [dbo].[ItemLedgerReturnTotal]
                                                AS
                                                SELECT JournalID, SUM(NetAmt) AS netAmount, SUM(gross_amt) AS GrossAmt, SUM(TaxAmt) AS TaxAmount
                                                FROM dbo.ItemLedgerForSaleReturnPrint
                                                GROUP BY JournalID", eConnString.BussinessOrData, -100)
                    Catch ex As Exception
                        MessageBox.Show("There was an error " & ex.ToString)
                    End Try
                    MessageBox.Show("Completed Successfully")
                Case 6
                    Try
                        ' Opens frmBillWiseDue modally and disposes it once it closes.
                        Dim frmBillWiseDue As New frmBillWiseDue
                        frmBillWiseDue.ShowDialog()
                        frmBillWiseDue.Dispose()
                        frmBillWiseDue = Nothing
                    Catch ex As Exception
                        MyError.ViewSingle(ex, Nothing)
                    End Try
                Case 7
                    Try
                        Dim strHdr As String = ""
                        Dim dtHdr As New DataTable
                        Dim dtLedger As New DataTable
                        Dim dtDetail As New DataTable
                        ' For each header with no EntryType, looks up the CustomerList row whose
                        ' hID equals the header's CrAccID and stamps the header as a sales order.
                        ' It copies the customer's id1, nm and identifier, and sets a fresh
                        ' journalGUID from NEWID(), voucher_id from voucher_no, dr_side 0 and
                        ' DrAccID 29.
                        dtHdr = oSQL.openQuery("SELECT * from SalesOrder where EntryType IS NULL", -100)
                        dtDetail = oSQL.openQuery("SELECT * from SalesOrderDetails where JournalID=0", -100)
                        Dim oJournalID, CustomerID As Integer
                        Dim Nm, identifier As String
                        Nm = "" : identifier = ""
                        Dim VoucherNo As Integer = 0

                        If dtHdr.Rows.Count > 0 Then
                            For iRow = 0 To dtHdr.Rows.Count - 1
                                ' These values pass through ToString into Integer variables,
                                ' relying on VB's implicit conversion; a NULL or non-numeric value
                                ' throws and ends the loop.
                                oJournalID = dtHdr.Rows(iRow).Item("hID").ToString
                                VoucherNo = dtHdr.Rows(iRow).Item("voucher_no").ToString
                                dtLedger = oSQL.openQuery("SELECT * from CustomerList where hID = " & dtHdr.Rows(iRow).Item("CrAccID").ToString, -100)

                                ' With no matching customer, the header keeps a NULL EntryType and
                                ' is selected again on the next run, but its details are still
                                ' linked below.
                                If dtLedger.Rows.Count > 0 Then
                                    CustomerID = dtLedger.Rows(0).Item("id1")
                                    Nm = dtLedger.Rows(0).Item("nm").ToString
                                    identifier = dtLedger.Rows(0).Item("identifier").ToString
                                    ' Text values go through oLIB.Strings.ToSave before they are
                                    ' concatenated in; numbers are inserted as plain text.
                                    oSQL.Run.NonQuery("update SalesOrder set EntryType = 'SalesOrder', 
                                    voucher_id = voucher_no, journalGUID = NEWID(), 
                                    entryScreen = 'SalesOrder', dr_side = 0, 
                                    DrAccID = 29, 
                                    ID1 = " & CustomerID.ToString & ", 
                                    T1 = " & oLIB.Strings.ToSave(Nm.ToString) & ", T11 = " & oLIB.Strings.ToSave(identifier.ToString) & " where hID = " & oJournalID.ToString, -100)
                                End If

                                ' Links details to their header by voucher_no; header hID 15 with
                                ' voucher_no 3 sets JournalID 15 on every detail row with
                                ' voucher_no 3.
                                oSQL.Run.NonQuery("update SalesOrderDetails set JournalID = " & dtHdr.Rows(iRow).Item("hID").ToString & "  where voucher_no = " & VoucherNo.ToString, -100)
                            Next
                        End If

                    Catch ex As Exception
                        MyError.ViewSingle(ex, Nothing)
                    End Try
                    ' Runs even if the loop above failed, because it follows the Catch.
                    UpdateSalesOrderDetails()
                    MessageBox.Show("Completed Successfully")
            End Select

        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' For each detail row with no journalGUID, fetches the journalGUID of the SalesOrder with the
    ''' same voucher_no. It writes that value onto all details sharing the row's JournalID, sets
    ''' totqty to qty + freeqty and sets billRate to 0. It depends on Case 7 having filled
    ''' SalesOrder.journalGUID and SalesOrderDetails.JournalID first. Rows that share a JournalID
    ''' repeat the same update once per row.
    ''' </summary>
    Private Sub UpdateSalesOrderDetails()
        Dim ItemName As String = ""
        Dim dtHdr As New DataTable
        Dim Qty As Decimal = 0

        dtHdr = oSQL.openQuery("SELECT * from SalesOrderDetails where journalGUID IS NULL", -100)
        If dtHdr.Rows.Count > 0 Then
            For iRow = 0 To dtHdr.Rows.Count - 1
                Dim journalGUID As String = ""
                journalGUID = oSQL.Run.GetValue("SELECT journalGUID FROM SalesOrder WHERE voucher_no = " & dtHdr.Rows(iRow).Item("voucher_no").ToString, eConnString.BussinessOrData)
                Qty = dtHdr.Rows(iRow).Item("qty") + dtHdr.Rows(iRow).Item("freeqty")

                ' When GetValue gives Nothing or an empty string, that detail row is left for a
                ' later run.
                If Not journalGUID Is Nothing Then
                    If Len(journalGUID) > 0 Then
                        oSQL.Run.NonQuery("update SalesOrderDetails set journalGUID = " & oLIB.Strings.ToSave(journalGUID) & ", totqty = qty + freeqty, billRate = 0  where JournalID = " & dtHdr.Rows(iRow).Item("JournalID").ToString, -100)
                    End If
                End If
            Next
        End If
    End Sub

End Class
End Namespace
