Namespace HisabGST
Partial Class SalesOrderTranGST
    Inherits HisabSys.oFormBase

    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelBatch As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblRemarks As Label
End Class
End Namespace
