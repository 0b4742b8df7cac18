Namespace HisabGST
Partial Class frmSalesMedicineRetail
    Inherits HisabSys.oFormBase

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
  Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
  Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnExit As HisabSys.Controls.CButton
  Friend WithEvents btnDelete As HisabSys.Controls.CButton
  Friend WithEvents btnEdit As HisabSys.Controls.CButton
  Friend WithEvents btnAdd As HisabSys.Controls.CButton
  Friend WithEvents btnPrint As HisabSys.Controls.CButton
  Friend WithEvents btnFind As HisabSys.Controls.CButton
  Friend WithEvents lblVendor As System.Windows.Forms.Label
  Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
  Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As Label
  Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
  Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
  Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
  Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents txtGrossSales As HisabSys.Controls.TxtBoxNum
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents txtAddress As HisabSys.Controls.TxtBox
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents txtName As HisabSys.Controls.TxtBox
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents txtVAT As HisabSys.Controls.TxtBoxNum
  Friend WithEvents cboDoctor As HisabSys.Controls.CboBox
  Friend WithEvents lblRoute As System.Windows.Forms.Label
  Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
  Friend WithEvents Panel3 As HisabSys.Controls.Panel
  Friend WithEvents btnCustomer As HisabSys.Controls.CButton
  Friend WithEvents btnCashbook As HisabSys.Controls.CButton
  Friend WithEvents btnLedger As HisabSys.Controls.CButton
  Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCess As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCostCentre As HisabSys.Controls.CboBox
    Friend WithEvents lblCostCentre As Label
End Class
End Namespace
