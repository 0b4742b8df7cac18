' Declares the general options form's controls as WithEvents fields, so the event handlers in this
' class can attach to them through Handles clauses. The DE handler binds nearly all of them to
' columns of the single GeneralOptions row held in obs. Each control's binding decides whether a
' value is stored as text, index or selected value. WallbackColor_v is the working wallpaper
' colour set: DE seeds it from the saved row, and the colour buttons change it only while oAEM1 is
' in edit mode.
Imports HisabSys
Imports HisabSys.AEM
Imports System.Transactions
Imports DevExpress.XtraEditors.Repository
Imports System.IO.Compression
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGeneralOptions
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer

    ''' <summary>
    ''' WithEvents lets the form handle this controller's events through Handles clauses. Dropping
    ''' WithEvents or renaming the field breaks every Handles clause that names oAEM1.
    ''' </summary>
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController

    Friend WithEvents tabGeneralOptions As HisabSys.Controls.TbControl
    Friend WithEvents tabPgApperance As System.Windows.Forms.TabPage
    Friend WithEvents tabPgTaxDiscount As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Each P box has an S twin: DE binds the P box to a purchase column and the S box to the
    ''' matching sales one, for example chkTaxOnFreeP to TaxonFreePurchase and chkTaxOnFreeS to
    ''' TaxonFreeSales.
    ''' </summary>
    Friend WithEvents chkTaxOnFreeP As HisabSys.Controls.ChkBox
    Friend WithEvents chkTaxAfterDiscP As HisabSys.Controls.ChkBox
    Friend WithEvents chkTdisAfterIdisP As HisabSys.Controls.ChkBox
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents chkTaxOnFreeS As HisabSys.Controls.ChkBox
    Friend WithEvents chkTaxAfterDiscS As HisabSys.Controls.ChkBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents chkTdisAfterIdisS As HisabSys.Controls.ChkBox
    ''' <summary>
    ''' This is the Windows Forms Panel, not the HisabSys.Controls.Panel used by Panel2 to
    ''' Panel4. The full name picks between the two same-named types, so shortening it could change
    ''' which one is meant.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    ''' <summary>
    ''' Listed from active ListMaster entries of group 6, and the record stores listValue rather
    ''' than hID.
    ''' </summary>
    Friend WithEvents cboBusinessType As HisabSys.Controls.CboBox
    Friend WithEvents Label26 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' AfterModeChange enables this only in edit mode, on top of its role as a neutral-mode button.
    ''' </summary>
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    ''' <summary>
    ''' Disabled outside edit mode, so a wallpaper can only be picked or removed while editing.
    ''' </summary>
    Friend WithEvents grpWallpaper1 As HisabSys.Controls.GrpBox
    ''' <summary>
    ''' WallpaperPreview shows this when WallpaperFile is empty.
    ''' </summary>
    Friend WithEvents lblNoWallPaper As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Items come from WallPaper.PositionList, and the saved wall_position is their index. Each
    ''' change reruns the preview.
    ''' </summary>
    Friend WithEvents cboBackPicLayout As HisabSys.Controls.Cbo
    Friend WithEvents btnWallPaper As HisabSys.Controls.CButton
    Friend WithEvents btnWallpaperRemove As HisabSys.Controls.CButton
    ''' <summary>
    ''' WallpaperPreview draws the chosen picture here in the layout selected in cboBackPicLayout.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents grpBackcolor1 As HisabSys.Controls.GrpBox
    Friend WithEvents btnFillColorDefault As HisabSys.Controls.CButton
    Friend WithEvents btnFillColor As HisabSys.Controls.CButton
    ''' <summary>
    ''' Enabled only while the working colours are not empty. A click replaces them with an empty
    ''' tWallColor.
    ''' </summary>
    Friend WithEvents btnFillColorRemove As HisabSys.Controls.CButton
    Friend WithEvents btnFillColorA As HisabSys.Controls.CButton
    Friend WithEvents btnFillColorB As HisabSys.Controls.CButton
    ''' <summary>
    ''' Its index is cast straight to LinearGradientMode and saved as bk_fillLinType.
    ''' </summary>
    Friend WithEvents cboLenearType As HisabSys.Controls.Cbo
    Friend WithEvents btnFillColorC As HisabSys.Controls.CButton
    ''' <summary>
    ''' Index 0 shows the single fill colour button. Index 1 or 2 shows the A, B and C buttons
    ''' instead.
    ''' </summary>
    Friend WithEvents cboFillType As HisabSys.Controls.Cbo
    Friend WithEvents lblNoColor As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Clicking a fill colour label performs its button's click, so the same edit-mode check
    ''' applies.
    ''' </summary>
    Friend WithEvents lblFillColor As HisabSys.Controls.LabelSp
    Friend WithEvents lblFillColorA As HisabSys.Controls.LabelSp
    Friend WithEvents lblFillColorB As HisabSys.Controls.LabelSp
    Friend WithEvents lblFillColorC As HisabSys.Controls.LabelSp
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Holds only the wallpaper file name, bound to wall_pic. In edit mode WallpaperFile reads it
    ''' from here.
    ''' </summary>
    Friend WithEvents lblWallPic1 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Filled from Printer.GetPrinterList with the printer name as both display and value, so
    ''' lpt_printer stores the name.
    ''' </summary>
    Friend WithEvents cboPrinter As HisabSys.Controls.CboBox
    ''' <summary>
    ''' Fully qualified for the same reason as Button1: an unqualified Button would resolve to the
    ''' VisualStyleElement class imported above.
    ''' </summary>
    Friend WithEvents btnLptRemove As System.Windows.Forms.Button
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkBoxTaxSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents cboSaleReturnDisc As HisabSys.Controls.CboBox
    Friend WithEvents Label21 As HisabSys.Controls.LabelSp
    Friend WithEvents chkCustomerByRoute As HisabSys.Controls.ChkBox
    Friend WithEvents Label20 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkSundryList As HisabSys.Controls.ChkBox
    ''' <summary>
    ''' When this is left empty, BeforeSave sets it to the first entry instead of stopping the save.
    ''' </summary>
    Friend WithEvents CboDosBillModel As HisabSys.Controls.CboBox
    Friend WithEvents Label23 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtMaxBill As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label22 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillSuffix As HisabSys.Controls.TxtBox
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillPrefix As HisabSys.Controls.TxtBox
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Saved by selected index, as are cboDecimalQty, cboSaleRateType and cboSalesTaxType.
    ''' </summary>
    Friend WithEvents cboDecimalAmt As HisabSys.Controls.CboBox
    Friend WithEvents cboDecimalQty As HisabSys.Controls.CboBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents cboDefaultUnit As HisabSys.Controls.CboBox
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label16 As HisabSys.Controls.LabelSp
    Friend WithEvents txtWarranty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Unlike the business type list, this ListMaster group 8 query also lists inactive entries.
    ''' </summary>
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents Label14 As HisabSys.Controls.LabelSp
    Friend WithEvents cboSalesTaxType As HisabSys.Controls.CboBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' The only field whose emptiness cancels a save. BeforeSave then moves focus here.
    ''' </summary>
    Friend WithEvents cboSaleRateType As HisabSys.Controls.CboBox
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtWarnExpiry As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents chkPrintBillOnSale As HisabSys.Controls.ChkBox
    Friend WithEvents TabPrintFormat As System.Windows.Forms.TabPage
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
    ''' <summary>
    ''' Layout combos like this one save their displayed text, not their position.
    ''' </summary>
    Friend WithEvents cboSaleBill As HisabSys.Controls.CboBox
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Kept fully qualified because the VisualStyleElement import brings its nested Button class
    ''' into scope, so a bare Button here would not name the Windows Forms control.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Hidden together with Label28 when GeneralOptions has no auto_backup column. A null saved
    ''' value becomes 0 before binding.
    ''' </summary>
    Friend WithEvents cboAutoBackup As HisabSys.Controls.Cbo
    ''' <summary>
    ''' Shows the working colour preview. Right-clicking it in edit mode offers a reset to the
    ''' default colours.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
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

#Region "Variables"
#End Region

#Region "Routine"

    ''' <summary>
    ''' Holds the default for HisabSys.tWallColor until assigned, so code reading it must allow
    ''' for that unset state.
    ''' </summary>
    Private WallbackColor_v As HisabSys.tWallColor

#End Region

End Class
End Namespace
