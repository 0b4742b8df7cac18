' Two double-click handlers on the sales order form print the current bill. Each checks the user's
' print permission, then rejects an empty binding source, a current row whose CrAccID is not above
' zero, or a gross total not above zero. It then loads the bill's item lines by journal GUID and
' passes them to a DMP80 or Laser report. The two differ only in the Laser layout: SaleBill8 for
' the approval label, SaleBill13 for the address label.
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports HisabSys


Namespace HisabGST
Partial Public Class frmSalesOrder
    Inherits HisabSys.oFormBase


    Private Sub lblApproval_DoubleClick(sender As Object, e As EventArgs) Handles lblApproval.DoubleClick
        If LocalUsrRole.PrintSales = False Then
            MessageBox.Show("You are not authorised to print sales") : Exit Sub
        End If
        Dim GrandTotal As Decimal = 0
        ' Val returns 0 for a blank or non-numeric value, so such a bill fails the zero check
        ' below.
        GrandTotal = Val(txtGrossSales.Value)
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                MessageBox.Show("No record") : Exit Sub
            End If
            If GrandTotal <= 0 Then
                MessageBox.Show("Bill value zero") : Exit Sub
            End If
        Else
            MessageBox.Show("No record") : Exit Sub
        End If
        ' Each print replaces the item ledger source with this bill's lines, ordered by hID,
        ' before the report reads it.
        obsSalesOrderItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by hID")
        ' Trim lets a padded setting match; any other printer type skips both branches, so nothing
        ' prints and no message appears.
        If oOPTION1.PrinterType.Trim() = "DMP80" Then
            Dim b As New oReports.DOS
            b.SaleBill8(CInt(obs.Current("hID")), obs, obs1, obsSalesOrderItemLedger)
        ElseIf oOPTION1.PrinterType.Trim() = "Laser" Then
            Dim b As New oReports.WIN
            b.SaleBill8(CInt(obs.Current("hID")), obs, obs1, obsSalesOrderItemLedger)
        End If
        Me.Focus()
    End Sub


    Private Sub lblAddress_DoubleClick(sender As Object, e As EventArgs) Handles lblAddress.DoubleClick
        If LocalUsrRole.PrintSales = False Then
            MessageBox.Show("You are not authorised to print sales") : Exit Sub
        End If
        Dim GrandTotal As Decimal = 0
        GrandTotal = Val(txtGrossSales.Value)
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                MessageBox.Show("No record") : Exit Sub
            End If
            If GrandTotal <= 0 Then
                MessageBox.Show("Bill value zero") : Exit Sub
            End If
        Else
            MessageBox.Show("No record") : Exit Sub
        End If
        obsSalesOrderItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by hID")
        If oOPTION1.PrinterType.Trim() = "DMP80" Then
            Dim b As New oReports.DOS
            b.SaleBill8(CInt(obs.Current("hID")), obs, obs1, obsSalesOrderItemLedger)
        ElseIf oOPTION1.PrinterType.Trim() = "Laser" Then
            Dim b As New oReports.WIN
            ' This Laser call is the one difference from the approval handler.
            b.SaleBill13(CInt(obs.Current("hID")), obs, obs1, obsSalesOrderItemLedger)
        End If
        Me.Focus()
    End Sub

End Class
End Namespace
