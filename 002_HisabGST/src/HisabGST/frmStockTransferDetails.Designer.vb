Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockTransferDetails
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents lblMyBatch As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label25 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As HisabSys.Controls.DateTimePicker
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPurchaseRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents Label32 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As HisabSys.Controls.LabelSp
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label23 As HisabSys.Controls.LabelSp
    Friend WithEvents txtSplDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents cboItem As HisabSys.Controls.CboBox
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotSaleQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents lblItem As HisabSys.Controls.LabelSp
    Friend WithEvents TxtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label33 As HisabSys.Controls.LabelSp
    Friend WithEvents dgvPreviousPurchase As HisabSys.Controls.DataGridView
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents cboBin As HisabSys.Controls.CboBox
End Class
End Namespace
