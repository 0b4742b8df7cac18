Namespace HisabGST
Partial Class GaldatecGST
    Inherits HisabSys.oFormBase

    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents TxtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents dgvPreviousSales As HisabSys.Controls.DataGridView
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotTrade As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotMRP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents PanelPurchase As System.Windows.Forms.Panel
    Friend WithEvents txtIdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtLotP As HisabSys.Controls.TxtBox
    Friend WithEvents txtTdisP As HisabSys.Controls.TxtBoxNum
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
End Class
End Namespace
