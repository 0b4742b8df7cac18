Namespace HisabGST
Partial Class frmPurchaseJute
    Inherits HisabSys.oFormBase

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As HisabSys.Controls.Label
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents lblVendor As HisabSys.Controls.Label
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label13 As HisabSys.Controls.Label
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents txtGrossPurchase As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdDocuments As HisabSys.Controls.CButton
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents txtVAT As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents btnCashbook As HisabSys.Controls.CButton
    Friend WithEvents btnLedger As HisabSys.Controls.CButton
    Friend WithEvents Label9 As HisabSys.Controls.Label
    Friend WithEvents txtMRno As HisabSys.Controls.TxtBox
    Friend WithEvents dtMrDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents txtBroker As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents dtChallanDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label12 As HisabSys.Controls.Label
    Friend WithEvents txtChallanNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label14 As HisabSys.Controls.Label
    Friend WithEvents dtRukaDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label15 As HisabSys.Controls.Label
    Friend WithEvents txtRukaNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label16 As HisabSys.Controls.Label
    Friend WithEvents txtExDepo As HisabSys.Controls.TxtBox
    Friend WithEvents Label17 As HisabSys.Controls.Label
    Friend WithEvents txtLorryNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label18 As HisabSys.Controls.Label
    Friend WithEvents txtWayBillNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label19 As HisabSys.Controls.Label
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
End Class
End Namespace
