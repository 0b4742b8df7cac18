Imports SoldalixSys
Imports SoldalixSys.AEM
Imports System.Transactions
Imports DevExpress.XtraEditors.Repository
Imports System.IO.Compression
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Namespace BraraNo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGeneralOptions
    Inherits SoldalixSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the form handle this controller's events through Handles clauses. Dropping
    ''' WithEvents or renaming the field breaks every Handles clause that names oAEM1.
    ''' </summary>
    Friend WithEvents oAEM1 As SoldalixSys.AEM.oAddEditModeController

    Friend WithEvents tabGeneralOptions As SoldalixSys.Controls.TbControl
    Friend WithEvents tabPgApperance As System.Windows.Forms.TabPage
    Friend WithEvents tabPgTaxDiscount As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As SoldalixSys.Controls.LabelSp
    Friend WithEvents chkTaxOnFreeP As SoldalixSys.Controls.ChkBox
    Friend WithEvents chkTaxAfterDiscP As SoldalixSys.Controls.ChkBox
    Friend WithEvents chkTdisAfterIdisP As SoldalixSys.Controls.ChkBox
    Friend WithEvents Panel3 As SoldalixSys.Controls.Panel
    Friend WithEvents chkTaxOnFreeS As SoldalixSys.Controls.ChkBox
    Friend WithEvents chkTaxAfterDiscS As SoldalixSys.Controls.ChkBox
    Friend WithEvents Label3 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Panel2 As SoldalixSys.Controls.Panel
    Friend WithEvents chkTdisAfterIdisS As SoldalixSys.Controls.ChkBox
    ''' <summary>
    ''' This is the Windows Forms Panel, not the SoldalixSys.Controls.Panel used by Panel2 to
    ''' Panel4. The full name picks between the two same-named types, so shortening it could change
    ''' which one is meant.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As SoldalixSys.Controls.CButton
    Friend WithEvents btnEdit As SoldalixSys.Controls.CButton
    Friend WithEvents cboBusinessType As SoldalixSys.Controls.CboBox
    Friend WithEvents Label26 As SoldalixSys.Controls.LabelSp
    Friend WithEvents btnDelete As SoldalixSys.Controls.CButton
    Friend WithEvents grpWallpaper1 As SoldalixSys.Controls.GrpBox
    Friend WithEvents lblNoWallPaper As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboBackPicLayout As SoldalixSys.Controls.Cbo
    Friend WithEvents btnWallPaper As SoldalixSys.Controls.CButton
    Friend WithEvents btnWallpaperRemove As SoldalixSys.Controls.CButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents grpBackcolor1 As SoldalixSys.Controls.GrpBox
    Friend WithEvents btnFillColorDefault As SoldalixSys.Controls.CButton
    Friend WithEvents btnFillColor As SoldalixSys.Controls.CButton
    Friend WithEvents btnFillColorRemove As SoldalixSys.Controls.CButton
    Friend WithEvents btnFillColorA As SoldalixSys.Controls.CButton
    Friend WithEvents btnFillColorB As SoldalixSys.Controls.CButton
    Friend WithEvents cboLenearType As SoldalixSys.Controls.Cbo
    Friend WithEvents btnFillColorC As SoldalixSys.Controls.CButton
    Friend WithEvents cboFillType As SoldalixSys.Controls.Cbo
    Friend WithEvents lblNoColor As SoldalixSys.Controls.LabelSp
    Friend WithEvents lblFillColor As SoldalixSys.Controls.LabelSp
    Friend WithEvents lblFillColorA As SoldalixSys.Controls.LabelSp
    Friend WithEvents lblFillColorB As SoldalixSys.Controls.LabelSp
    Friend WithEvents lblFillColorC As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label12 As SoldalixSys.Controls.LabelSp
    Friend WithEvents lblWallPic1 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboPrinter As SoldalixSys.Controls.CboBox
    ''' <summary>
    ''' Fully qualified for the same reason as Button1: an unqualified Button would resolve to the
    ''' VisualStyleElement class imported above.
    ''' </summary>
    Friend WithEvents btnLptRemove As System.Windows.Forms.Button
    Friend WithEvents Label13 As SoldalixSys.Controls.LabelSp
    Friend WithEvents ChkBoxTaxSalesReturn As SoldalixSys.Controls.ChkBox
    Friend WithEvents cboSaleReturnDisc As SoldalixSys.Controls.CboBox
    Friend WithEvents Label21 As SoldalixSys.Controls.LabelSp
    Friend WithEvents chkCustomerByRoute As SoldalixSys.Controls.ChkBox
    Friend WithEvents Label20 As SoldalixSys.Controls.LabelSp
    Friend WithEvents ChkSundryList As SoldalixSys.Controls.ChkBox
    Friend WithEvents CboDosBillModel As SoldalixSys.Controls.CboBox
    Friend WithEvents Label23 As SoldalixSys.Controls.LabelSp
    Friend WithEvents TxtMaxBill As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label22 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtBillSuffix As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label17 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtBillPrefix As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label30 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboDecimalAmt As SoldalixSys.Controls.CboBox
    Friend WithEvents cboDecimalQty As SoldalixSys.Controls.CboBox
    Friend WithEvents Label10 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label9 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboDefaultUnit As SoldalixSys.Controls.CboBox
    Friend WithEvents Label6 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label16 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtWarranty As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboTaxPercent As SoldalixSys.Controls.CboBox
    Friend WithEvents Label14 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboSalesTaxType As SoldalixSys.Controls.CboBox
    Friend WithEvents Label4 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboSaleRateType As SoldalixSys.Controls.CboBox
    Friend WithEvents Label8 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label5 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtWarnExpiry As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As SoldalixSys.Controls.LabelSp
    Friend WithEvents chkPrintBillOnSale As SoldalixSys.Controls.ChkBox
    Friend WithEvents TabPrintFormat As System.Windows.Forms.TabPage
    Friend WithEvents cboPrinterType As SoldalixSys.Controls.CboBox
    Friend WithEvents Label11 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboPurchaseBill As SoldalixSys.Controls.CboBox
    Friend WithEvents Label27 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboDrNote As SoldalixSys.Controls.CboBox
    Friend WithEvents Label25 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboCrNote As SoldalixSys.Controls.CboBox
    Friend WithEvents Label24 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboApprovalSlip As SoldalixSys.Controls.CboBox
    Friend WithEvents Label19 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboSaleBill As SoldalixSys.Controls.CboBox
    Friend WithEvents Label18 As SoldalixSys.Controls.LabelSp
    ''' <summary>
    ''' Kept fully qualified because the VisualStyleElement import brings its nested Button class
    ''' into scope, so a bare Button here would not name the Windows Forms control.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label28 As SoldalixSys.Controls.LabelSp
    Friend WithEvents cboAutoBackup As SoldalixSys.Controls.Cbo
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtRemarks As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label29 As SoldalixSys.Controls.LabelSp
    Friend WithEvents ChkRoundOffSales As SoldalixSys.Controls.ChkBox
    Friend WithEvents ChkRoundOffPurchase As SoldalixSys.Controls.ChkBox
    Friend WithEvents ChkPrintBalanceOnBill As SoldalixSys.Controls.ChkBox
    Friend WithEvents Panel4 As SoldalixSys.Controls.Panel
    Friend WithEvents txttcs As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents lbltcs As SoldalixSys.Controls.LabelSp
    Friend WithEvents ChkBoxSufferedTax As SoldalixSys.Controls.ChkBox
    Friend WithEvents ChkBoxSupportCESS As SoldalixSys.Controls.ChkBox
    Friend WithEvents Label1 As SoldalixSys.Controls.LabelSp
    Friend WithEvents TxtAutomaticDisc As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp1 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtMailServer As SoldalixSys.Controls.TxtBox
    Friend WithEvents LabelSp2 As SoldalixSys.Controls.LabelSp
    Friend WithEvents chkCostCentre As SoldalixSys.Controls.ChkBox
    Friend WithEvents ChkUseHiddenDiscount As SoldalixSys.Controls.ChkBox
    Friend WithEvents ChkUseBarcodeBilling As SoldalixSys.Controls.ChkBox
    Friend WithEvents ChkPrintIRN As SoldalixSys.Controls.ChkBox

    ''' <summary>
    ''' Dim at class level makes this a private field. It is Nothing until assigned, so any use
    ''' before then fails. It is not WithEvents, so no Handles clause can bind to its events.
    ''' </summary>
    Dim obs As BindingSource
#Region "Variables"
#End Region

#Region "Routine"
    ''' <summary>
    ''' Until assigned, these hold their type defaults. The String fields are Nothing, tmpTxtMaxBill
    ''' and tmpDosBillModel are 0, and tmpCostCentre is False. A read before assignment sees those
    ''' values, not what the matching controls show.
    ''' </summary>
    Private text1 As String
    Private text2 As String
    Private tmpSaleReturnDisc As String
    Private tmpTxtMaxBill As Integer
    Private tmpDosBillModel As Integer
    Private tmpPrinterType As String
    Private tmpSaleBill As String
    Private tmpApprovalSlip As String
    Private tmpCrNote As String
    Private tmpPurchaseBill As String
    Private tmpDrNote As String
    Private tmpCostCentre As Boolean

    ''' <summary>
    ''' Starts as False until set, so a freshly created form reports no wallpaper.
    ''' </summary>
    Private HasWallpaper_v As Boolean
    ''' <summary>
    ''' Holds the default for SoldalixSys.tWallColor until assigned, so code reading it must allow
    ''' for that unset state.
    ''' </summary>
    Private WallbackColor_v As SoldalixSys.tWallColor

#End Region

End Class
End Namespace
