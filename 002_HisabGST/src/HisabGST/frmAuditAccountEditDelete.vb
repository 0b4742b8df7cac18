' Loads sales item audit records into a grid when the form opens and lets the user print-preview
' that grid or close the form with Escape. The load handler queries AuditReportItemTranReport for
' Sales entries, skipping ROUNDOFF and TAX rows, into a shared BindingSource. It binds that source
' to the grid only when rows came back.
Imports HisabSys
Namespace HisabGST
Public Class frmAuditAccountEditDelete
    ''' <summary>
    ''' Holds the audit query result for the form's lifetime and serves as the grid's data source.
    ''' </summary>
    Dim obs As New BindingSource

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Shows the DevExpress ribbon-style preview of whatever the grid currently displays.
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    Sub ShowGridPreview(grid As DevExpress.XtraGrid.GridControl)
        Try
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            ' Open the Preview window. 
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Sub PrintGrid(grid As DevExpress.XtraGrid.GridControl)
        Try
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            ' Print directly. 
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmAuditAccountEditDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Routes key presses to the form before the focused control, so the Escape handler
            ' below fires.
            Me.KeyPreview = True
            obs.DataSource = DataMaster.oSQL.openQuery("select voucher_no, journal_dt,ActionType,edit_user,editTime,DrName,dr_amt,dr_amt_edited,ItemName,mrpall,qty,freeqty,PresentQty,billRate," & vbCrLf &
                                "                                idiscPercent,TradeDiscPercent,SplDiscAmt  from AuditReportItemTranReport  " & vbCrLf &
                                "                                where entryScreen = 'Sales' and EntryType<>'ROUNDOFF' and EntryType<>'TAX' ", 5000)
            ' With zero rows the grid is never bound.
            If obs.Count > 0 Then
                GridControl1.DataSource = obs
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmAuditAccountEditDelete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Escape anywhere on the form closes it.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then Me.Close()
    End Sub

    Private Sub frmAuditAccountEditDelete_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub
End Class
End Namespace
