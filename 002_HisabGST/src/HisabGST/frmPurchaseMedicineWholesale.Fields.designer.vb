Namespace HisabGST
Partial Class frmPurchaseMedicineWholesale
    Inherits HisabSys.oFormBase

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtGrossPurchase As HisabSys.Controls.TxtBoxNum
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents txtVAT As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents btnLedger As HisabSys.Controls.CButton
    Friend WithEvents btnCashbook As HisabSys.Controls.CButton
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents CButton2 As HisabSys.Controls.CButton
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCess As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtTransportDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPKG As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtLRNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDocThru As HisabSys.Controls.TxtBox
    Friend WithEvents lblTranporter As System.Windows.Forms.Label
    Friend WithEvents cboTransport As HisabSys.Controls.CboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txttcs As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label16 As Label
    Friend WithEvents txtAddlCess As HisabSys.Controls.TxtBoxNum
End Class
End Namespace
