' Renumbers journal vouchers screen by screen, working on a scratch copy of the journal table.
' Loading the form rebuilds the journal1 copy, screen by screen. The button then calls
' UpdateSerial for each ticked screen. UpdateSerial gives each distinct journalGUID the next
' number, formats voucher_id and stores the last number in VoucherSerial. Finally the new
' voucher_no and voucher_id are written back to journal by hID and the copy is dropped. Screens
' that share a VoucherSerial counter depend on the order of the calls in the click handler.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGstES.ES
Imports HisabGSTES
Imports System.Math
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings
Imports HisabSys.oLIB.DateFunctions
Imports HisabSys.ActiveSession


Namespace HisabGST
Public Class ReSerial
    Dim obs As New BindingSource
    ''' <summary>
    ''' Rebuilds journal1 from scratch each time the form opens, so a copy left over from an earlier
    ''' run never leaks stale numbers into the write-back.
    ''' </summary>
    Private Sub ReSerial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim cnt As Integer = 0
            ' Counts tables named journal1 in the schema; any count above zero means the old copy
            ' must be dropped before CREATE TABLE, which would otherwise fail.
            cnt = Run.GetValue("SELECT count(table_name) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = N'journal1'", eConnString.BussinessOrData)
            If cnt > 0 Then Run.NonQuery("drop table journal1", eConnString.BussinessOrData, -100)
            ' Only these two boxes are forced off on load; the rest keep their designer state.
            chkSales.Checked = False
            chkServiceOutward.Checked = False
            Dim sql As String = ""
            ' The columns mirror the journal columns listed in the INSERT below, so the INSERT ...
            ' SELECT maps them by position.
            sql = "CREATE TABLE [dbo].[journal1](
	                        [hID] [bigint] NULL,
	                        [journalGUID] [uniqueidentifier] NULL,
	                        [journal_dt] [datetime] NULL,
	                        [voucher_no] [bigint] NULL,
	                        [voucher_id] [nvarchar](50) NULL,
	                        [EntryType] [nvarchar](50) NULL,
	                        [journal_remarks] [nvarchar](200) NULL,
	                        [DrAccID] [int] NULL,
	                        [CrAccID] [int] NULL,
	                        [dr_amt] [decimal](18, 4) NULL,
	                        [dr_side] [tinyint] NULL,
	                        [entryScreen] [nvarchar](50) NULL,
	                        [is_memo] [bit] NULL,
	                        [create_user] [int] NULL,
	                        [createTime] [datetime] NULL,
	                        [edit_user] [int] NULL,
	                        [editTime] [datetime] NULL
                        ) ON [PRIMARY]"
            Run.NonQuery(sql, eConnString.BussinessOrData, -100)

            Run.NonQuery("DELETE From journal1", eConnString.BussinessOrData, -100)
            ' vsql and osql wrap a screen name into one INSERT ... SELECT per entryScreen.
            ' UpdateSerial re-sorts by date and hID on its own, so it does not rely on this insert
            ' order.
            Dim vsql As String = "INSERT INTO journal1 " &
                                    "Select hID, journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, " &
                                    "DrAccID, CrAccID, dr_amt, dr_side, entryScreen, is_memo, create_user, createTime, edit_user, editTime " &
                                    "FROM journal WHERE entryScreen='"
            Dim osql As String = "' order by journal_dt, entryScreen, hID"
            ' Every screen listed here is copied whether or not its box is ticked. Screens that
            ' are not renumbered are then written back with their current values.
            Run.NonQuery(vsql + "OpenStock" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "OpenBal" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "Purchase" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "SalesReturn" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "Sales" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "PurchaseReturn" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "Receive" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "Journal" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "Contra" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "Payment" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "ServiceInward" + osql, eConnString.BussinessOrData, -100)
            Run.NonQuery(vsql + "ServiceOutward" + osql, eConnString.BussinessOrData, -100)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs with no exception handler. Each ticked screen advances the progress bar one step, and
    ''' Update repaints it between the long-running queries.
    ''' </summary>
    Private Sub BtnReserial_Click(sender As Object, e As EventArgs) Handles BtnReserial.Click
        BtnReserial.Enabled = False
        ' Blocks closing the form while journal and VoucherSerial are being rewritten.
        Me.HisabForm.CloseButtonDisabled = True
        Dim serialno As Integer = 0
        If chkOpenStock.Checked = True Then
            UpdateSerial("OpenStock", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If chkOpenBal.Checked = True Then
            ' Opening balances continue from the journal counter rather than restarting at 1. If
            ' Opening Stock was ticked, its run has just stored its last number there. For
            ' example, opening stock ending at 40 makes the first opening balance 41.
            serialno = Run.GetValue("SELECT journal FROM VoucherSerial", eConnString.BussinessOrData)
            UpdateSerial("OpenBal", serialno)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If chkPurchase.Checked = True Then
            UpdateSerial("Purchase", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If ChkSalesReturn.Checked = True Then
            UpdateSerial("SalesReturn", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If chkSales.Checked = True Then
            UpdateSerial("Sales", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If ChkPurchaseReturn.Checked = True Then
            UpdateSerial("PurchaseReturn", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If chkReceive.Checked = True Then
            UpdateSerial("Receive", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If ChkJournal.Checked = True Then
            ' Journal vouchers also continue the shared journal counter, after whatever OpenStock
            ' and OpenBal last stored in it.
            serialno = Run.GetValue("SELECT journal FROM VoucherSerial", eConnString.BussinessOrData)
            UpdateSerial("Journal", serialno)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If ChkContra.Checked = True Then
            UpdateSerial("Contra", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If chkPayment.Checked = True Then
            UpdateSerial("Payment", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If ChkServiceInward.Checked = True Then
            serialno = Run.GetValue("SELECT PurchaseBill FROM VoucherSerial", eConnString.BussinessOrData)
            UpdateSerial("tmpSerial", 0)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        If chkServiceOutward.Checked = True Then
            ' Service outward numbers continue after salesbill. The Sales run above has already
            ' written its final number there, so the order of these blocks matters.
            serialno = Run.GetValue("SELECT salesbill FROM VoucherSerial", eConnString.BussinessOrData)
            UpdateSerial("ServiceOutward", serialno)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        End If
        '---UPDATE VOUCHER ID---
        Run.NonQuery("update journal set journal.voucher_no=journal1.voucher_no,journal.voucher_id=journal1.voucher_id from journal join journal1 on (journal.hID=journal1.hID)", eConnString.BussinessOrData, -100)
        ' The scratch copy is dropped once copied back. The next load of the form creates it
        ' again.
        Run.NonQuery("drop table journal1", eConnString.BussinessOrData, -100)
        BtnReserial.Enabled = True
        Me.HisabForm.CloseButtonDisabled = False
        MessageBox.Show("Completed Successfully")
    End Sub
    ''' <summary>
    ''' serialno is the last number already used; the first voucher gets serialno + 1. With start 5
    ''' and GUIDs A, A, B, C in order, A becomes 6, B 7 and C 8, and 8 is stored as the counter.
    ''' With no rows, the start value itself is stored, so a screen starting at 0 resets its counter
    ''' to 0.
    ''' </summary>
    Private Sub UpdateSerial(ByVal entryscreen As String, ByVal serialno As Integer)
        Dim dt As New DataTable
        Dim vsql As String
        ' The sort by journal_dt then hID is what keeps the lines of one voucher next to each
        ' other, so consecutive-GUID detection works.
        vsql = "SELECT * from journal1 where entryscreen=" + ToSave(entryscreen) + " order by journal_dt, entryScreen, hID"
        dt = openQuery(vsql, -100)
        Dim strID As String = ""
        Dim objStr As String = ""
        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                strID = dt.Rows(i).Item("journalGUID").ToString
                ' A row with the same GUID as the one before it belongs to the same voucher. It is
                ' skipped because the update below has already numbered every row of that GUID.
                If objStr = strID Then
                    Continue For
                Else
                    objStr = strID
                    serialno = serialno + 1
                    ' Builds an UPDATE from table, SET and WHERE parts. The WHERE on journalGUID
                    ' stamps the same number on all lines of the voucher in journal1.
                    Dim sObj As sUpdateSQL = Nothing
                    sObj.TABLEc = "journal1"
                    sObj.SETc = oLIB.GetExpr("voucher_no", serialno.ToString, eDataType.Numeric)
                    sObj.WHEREc = "journalGUID = " + ToSave(strID)
                    Run.UpdateCommand(sObj.GetSql, eConnString.BussinessOrData)
                End If
            Next
        End If
        '------UPDATE SERIAL------
        Dim vscreen As String = entryscreen
        Dim pfx As String = ""
        Dim sfx As String = ""
        ' Prefix and suffix are read for every screen but are only used by the Sales format below.
        pfx = Run.GetValue("SELECT ltrim(rtrim(BillPrefix)) FROM GeneralOptions")
        sfx = Run.GetValue("SELECT ltrim(rtrim(BillSuffix)) FROM GeneralOptions")
        ' Each screen formats voucher_id from the new voucher_no and saves its final number in its
        ' own VoucherSerial column. SQL Server's STR pads to ten characters, so LTRIM/RTRIM is
        ' needed. With that, voucher_no 7 gives 'J7' for Journal or 'Rec-7' for Receive.
        Select Case vscreen
            Case "OpenStock"
                Run.NonQuery("update journal1 SET voucher_id=LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET journal=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "OpenBal"
                Run.NonQuery("update journal1 SET voucher_id=LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET journal=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "Receive"
                Run.NonQuery("update journal1 SET voucher_id='Rec-'+LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET ReceiptVoucher=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "Payment"
                Run.NonQuery("update journal1 SET voucher_id='Pay-'+LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET PaymentVoucher=" + serialno.ToString, eConnString.BussinessOrData, -100)
            ' Purchase only advances the PurchaseBill counter. Its voucher_id keeps the value
            ' copied from journal, while voucher_no changes.
            Case "Purchase"
                Run.NonQuery("update VoucherSerial SET PurchaseBill=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "Sales"
                ' Single quotes in the prefix and suffix are doubled so they stay inside the SQL
                ' string literal built around STR(voucher_no).
                Run.NonQuery("update journal1 SET voucher_id='" + Microsoft.VisualBasic.Replace(pfx, "'", "''") + "'+LTRIM(RTRIM(str(voucher_no)))+'" + Microsoft.VisualBasic.Replace(sfx, "'", "''") + "' where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET salesbill=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "SalesReturn"
                Run.NonQuery("update journal1 SET voucher_id=LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET salesreturn=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "PurchaseReturn"
                Run.NonQuery("update journal1 SET voucher_id=LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET purchasereturn=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "Journal"
                Run.NonQuery("update journal1 SET voucher_id='J'+LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET journal=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "Contra"
                Run.NonQuery("update journal1 SET voucher_id='Con-'+LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                Run.NonQuery("update VoucherSerial SET contra=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "ServiceInward"
                Run.NonQuery("update journal1 SET voucher_id=LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                ' Service inward writes the same PurchaseBill column as Purchase, so whichever of
                ' the two runs last leaves its number there.
                Run.NonQuery("update VoucherSerial SET PurchaseBill=" + serialno.ToString, eConnString.BussinessOrData, -100)
            Case "ServiceOutward"
                Run.NonQuery("update journal1 SET voucher_id=LTRIM(RTRIM(str(voucher_no))) where entryscreen=" + ToSave(entryscreen), eConnString.BussinessOrData, -100)
                ' Service outward likewise overwrites salesbill, the counter that Sales set
                ' earlier in the same run.
                Run.NonQuery("update VoucherSerial SET salesbill=" + serialno.ToString, eConnString.BussinessOrData, -100)
        End Select
        dt.Dispose()
    End Sub


End Class
End Namespace
