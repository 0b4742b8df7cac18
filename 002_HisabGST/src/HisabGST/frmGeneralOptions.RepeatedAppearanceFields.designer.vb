Namespace HisabGST
Partial Class frmGeneralOptions
    Inherits HisabSys.oFormBase

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents tabGeneralOptions As HisabSys.Controls.TbControl
    Friend WithEvents tabPgApperance As System.Windows.Forms.TabPage
    Friend WithEvents tabPgTaxDiscount As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents chkTaxOnFreeP As HisabSys.Controls.ChkBox
    Friend WithEvents chkTaxAfterDiscP As HisabSys.Controls.ChkBox
    Friend WithEvents chkTdisAfterIdisP As HisabSys.Controls.ChkBox
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents chkTaxOnFreeS As HisabSys.Controls.ChkBox
    Friend WithEvents chkTaxAfterDiscS As HisabSys.Controls.ChkBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents chkTdisAfterIdisS As HisabSys.Controls.ChkBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents cboBusinessType As HisabSys.Controls.CboBox
    Friend WithEvents Label26 As HisabSys.Controls.LabelSp
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents grpWallpaper1 As HisabSys.Controls.GrpBox
    Friend WithEvents lblNoWallPaper As HisabSys.Controls.LabelSp
    Friend WithEvents cboBackPicLayout As HisabSys.Controls.Cbo
    Friend WithEvents btnWallPaper As HisabSys.Controls.CButton
    Friend WithEvents btnWallpaperRemove As HisabSys.Controls.CButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents grpBackcolor1 As HisabSys.Controls.GrpBox
    Friend WithEvents btnFillColorDefault As HisabSys.Controls.CButton
    Friend WithEvents btnFillColor As HisabSys.Controls.CButton
    Friend WithEvents btnFillColorRemove As HisabSys.Controls.CButton
    Friend WithEvents btnFillColorA As HisabSys.Controls.CButton
    Friend WithEvents btnFillColorB As HisabSys.Controls.CButton
    Friend WithEvents cboLenearType As HisabSys.Controls.Cbo
    Friend WithEvents btnFillColorC As HisabSys.Controls.CButton
    Friend WithEvents cboFillType As HisabSys.Controls.Cbo
    Friend WithEvents lblNoColor As HisabSys.Controls.LabelSp
    Friend WithEvents lblFillColor As HisabSys.Controls.LabelSp
    Friend WithEvents lblFillColorA As HisabSys.Controls.LabelSp
    Friend WithEvents lblFillColorB As HisabSys.Controls.LabelSp
    Friend WithEvents lblFillColorC As HisabSys.Controls.LabelSp
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents lblWallPic1 As HisabSys.Controls.LabelSp
    Friend WithEvents cboPrinter As HisabSys.Controls.CboBox
    Friend WithEvents btnLptRemove As System.Windows.Forms.Button
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkBoxTaxSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents cboSaleReturnDisc As HisabSys.Controls.CboBox
    Friend WithEvents Label21 As HisabSys.Controls.LabelSp
    Friend WithEvents chkCustomerByRoute As HisabSys.Controls.ChkBox
    Friend WithEvents Label20 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkSundryList As HisabSys.Controls.ChkBox
    Friend WithEvents CboDosBillModel As HisabSys.Controls.CboBox
    Friend WithEvents Label23 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtMaxBill As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label22 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillSuffix As HisabSys.Controls.TxtBox
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillPrefix As HisabSys.Controls.TxtBox
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents cboDecimalAmt As HisabSys.Controls.CboBox
    Friend WithEvents cboDecimalQty As HisabSys.Controls.CboBox
End Class
End Namespace
