Imports HisabSys
Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents TxtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As Label
    Friend WithEvents txtTotProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label14 As Label
    Friend WithEvents txtGrossProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As Label
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents dgvPreviousSales As HisabSys.Controls.DataGridView
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label27 As Label
    Friend WithEvents txtTotTrade As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label31 As Label
    Friend WithEvents txtTotMRP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label35 As Label
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents PanelPurchase As System.Windows.Forms.Panel
    Friend WithEvents Label34 As Label
    Friend WithEvents txtIdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As Label
    Friend WithEvents txtLotP As HisabSys.Controls.TxtBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtTdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label16 As Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label18 As Label
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label25 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label20 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label2 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label33 As Label
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents lblMyBatch As Label
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label13 As Label
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As Label
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As Label
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents Label8 As Label
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As Label
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label32 As Label
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblBillRate As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Label29 As Label
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label24 As Label
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label36 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblTaxSuff As Label
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label26 As Label
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label37 As Label
    Friend WithEvents txtTotPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents btnFillItems As HisabSys.Controls.CButton
    Friend WithEvents lblBin As HisabSys.Controls.LabelSp
    Friend WithEvents Label38 As Label
    Friend WithEvents TxtNetPurchaseRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As Label

    Private ItemCount As Integer
End Class
End Namespace
