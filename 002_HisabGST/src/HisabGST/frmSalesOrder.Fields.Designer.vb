Namespace HisabGST
Partial Class frmSalesOrder
    Inherits HisabSys.oFormBase

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents btnLedger As HisabSys.Controls.CButton
    Friend WithEvents txtVAT As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossSales As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtName As HisabSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtAddress As HisabSys.Controls.TxtBox
    Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents cboRoute As HisabSys.Controls.CboBox
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents txtCess As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblApproval As Label
    Friend WithEvents lblAddress As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblVendor As Label
    Friend WithEvents lblRoute As Label
    Friend WithEvents lblLedger As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents txttcs As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As Label
    Friend WithEvents cboCostCentre As HisabSys.Controls.CboBox
    Friend WithEvents lblCostCentre As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents DtBuyerOrderDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents TxtBuyerOrderNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label17 As Label
End Class
End Namespace
