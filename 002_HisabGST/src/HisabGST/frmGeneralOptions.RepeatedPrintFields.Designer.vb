Namespace HisabGST
Partial Class frmGeneralOptions
    Inherits HisabSys.oFormBase

    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents cboDefaultUnit As HisabSys.Controls.CboBox
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label16 As HisabSys.Controls.LabelSp
    Friend WithEvents txtWarranty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents Label14 As HisabSys.Controls.LabelSp
    Friend WithEvents cboSalesTaxType As HisabSys.Controls.CboBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents cboSaleRateType As HisabSys.Controls.CboBox
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtWarnExpiry As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents chkPrintBillOnSale As HisabSys.Controls.ChkBox
    Friend WithEvents TabPrintFormat As TabPage
    Friend WithEvents cboPrinterType As HisabSys.Controls.CboBox
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents cboPurchaseBill As HisabSys.Controls.CboBox
    Friend WithEvents Label27 As HisabSys.Controls.LabelSp
    Friend WithEvents cboDrNote As HisabSys.Controls.CboBox
    Friend WithEvents Label25 As HisabSys.Controls.LabelSp
    Friend WithEvents cboCrNote As HisabSys.Controls.CboBox
    Friend WithEvents Label24 As HisabSys.Controls.LabelSp
    Friend WithEvents cboApprovalSlip As HisabSys.Controls.CboBox
    Friend WithEvents Label19 As HisabSys.Controls.LabelSp
    Friend WithEvents cboSaleBill As HisabSys.Controls.CboBox
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents Button1 As Button
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents cboAutoBackup As HisabSys.Controls.Cbo
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents TxtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkRoundOffSales As HisabSys.Controls.ChkBox
    Friend WithEvents ChkRoundOffPurchase As HisabSys.Controls.ChkBox
    Friend WithEvents ChkPrintBalanceOnBill As HisabSys.Controls.ChkBox
    Friend WithEvents Panel4 As HisabSys.Controls.Panel
    Friend WithEvents txttcs As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lbltcs As HisabSys.Controls.LabelSp
    Friend WithEvents ChkBoxSufferedTax As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBoxSupportCESS As HisabSys.Controls.ChkBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtAutomaticDisc As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtMailServer As HisabSys.Controls.TxtBox
    Friend WithEvents LabelSp2 As HisabSys.Controls.LabelSp
    Friend WithEvents chkCostCentre As HisabSys.Controls.ChkBox
    Friend WithEvents ChkUseHiddenDiscount As HisabSys.Controls.ChkBox
    Friend WithEvents ChkUseBarcodeBilling As HisabSys.Controls.ChkBox
    Friend WithEvents ChkPrintIRN As HisabSys.Controls.ChkBox
End Class
End Namespace
