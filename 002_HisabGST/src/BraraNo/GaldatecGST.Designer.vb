Namespace BraraNo
Partial Class GaldatecGST
    Inherits SoldalixSys.oFormBase

    Friend WithEvents Panel1 As SoldalixSys.Controls.Panel
    Friend WithEvents TxtPrate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTotProfit As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossProfit As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents RecNavigator1 As SoldalixSys.AEM.RecNavigator
    Friend WithEvents Panel13 As SoldalixSys.Controls.Panel
    Friend WithEvents btnExit As SoldalixSys.Controls.CButton
    Friend WithEvents btnDelete As SoldalixSys.Controls.CButton
    Friend WithEvents btnEdit As SoldalixSys.Controls.CButton
    Friend WithEvents btnAdd As SoldalixSys.Controls.CButton
    Friend WithEvents dgvPreviousSales As SoldalixSys.Controls.DataGridView
    Friend WithEvents Panel2 As SoldalixSys.Controls.Panel
    Friend WithEvents txtTotNet As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTotTrade As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTotMRP As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents cboTaxPercent As SoldalixSys.Controls.CboBox
    Friend WithEvents PanelPurchase As System.Windows.Forms.Panel
    Friend WithEvents txtIdisP As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtMaxPercent As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtLotP As SoldalixSys.Controls.TxtBox
    Friend WithEvents txtTdisP As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTdiscAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtNetTradeRate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxPercent As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxableAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As SoldalixSys.Controls.DataGridView
    Friend WithEvents txtRemarks As SoldalixSys.Controls.TxtBox
    Friend WithEvents btnPurchase As SoldalixSys.Controls.xButton
    Friend WithEvents txtMyBatch As SoldalixSys.Controls.TxtBox
    Friend WithEvents btnItem As SoldalixSys.Controls.xButton
    Friend WithEvents txtProductName As SoldalixSys.Controls.TxtBox
    Friend WithEvents TxtExtraDiscount As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTDiscPer As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As SoldalixSys.Controls.TxtBoxMYr
    Friend WithEvents txtFree As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtQty As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtBatch As SoldalixSys.Controls.TxtBox
    Friend WithEvents txtTotQty As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As SoldalixSys.AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As SoldalixSys.Controls.TxtBoxNum
End Class
End Namespace
