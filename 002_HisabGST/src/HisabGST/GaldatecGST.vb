Imports HisabSys.AEM
Imports HisabSys.Controls
Imports System.Windows.Forms
Imports HisabGstES
Imports HisabSys.Animate

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class GaldatecGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Designer-owned container for non-visual components. It is Nothing until the designer code
    ''' assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach through Handles clauses. Assigning a new control to
    ''' one of these fields moves those handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents TxtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents dgvPreviousSales As HisabSys.Controls.DataGridView
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotTrade As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotMRP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents PanelPurchase As System.Windows.Forms.Panel
    Friend WithEvents txtIdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtLotP As HisabSys.Controls.TxtBox
    Friend WithEvents txtTdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelBatch As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblBillRate As System.Windows.Forms.Label
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblBin As HisabSys.Controls.LabelSp
    Friend WithEvents TxtNetPurchaseRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtHiddenDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblHiddenDiscount As Label

#Region "Variables Declaration"

    ''' <summary>
    ''' Each BindingSource keeps its own current position, so moving one does not move the others.
    ''' </summary>
    Private obs As BindingSource
    Private obs1 As BindingSource
    Private obsItemLedger As BindingSource
    Private obsItemTran As BindingSource
    Private obsTotal As BindingSource
    Private obsJournalDetails As BindingSource
    Private obsPurchaseDetails As BindingSource
    Private obsOldrate As BindingSource
    Private oLookList1 As oLookList

    ''' <summary>
    ''' Integer fields start at 0 until assigned, so 0 cannot be told apart from a value that was
    ''' never set.
    ''' </summary>
    Private tmpPrevItem As Integer
    Private _myCustomerID As Integer
    Private CountDifferentMREP As Integer
    ''' <summary>
    ''' Money, rate and quantity values are Decimal so that adding rates, discounts and taxes does
    ''' not pick up binary floating-point rounding. All of them start at 0.
    ''' </summary>
    Private StockBeforeEdit As Decimal
    Private tmpItemID As Integer
    Private lnConversionRatio As Decimal
    Private lnTotProfit As Decimal
    Private lnGrossProfitBeforeEdit As Decimal
    Private lnTotNetAmount As Decimal
    Private lnTotNetAmountBeforeEdit As Decimal
    Private TradeDiscBeforeChange As Decimal
    Private HiddenDiscountBeforeChange As Decimal
    Private IDiscBeforeChange As Decimal
    Private EDBeforeChange As Decimal
    Private myTradeDisc As Decimal
    Private myItemDisc As Decimal
    Private myED As Decimal
    ''' <summary>
    ''' String fields start as Nothing. Code that concatenates or compares them must allow for that
    ''' before the first assignment.
    ''' </summary>
    Private myBatch As String
    Private myReferance As String
    Private myHiddenDisc As Decimal
    ''' <summary>
    ''' Starts False until set.
    ''' </summary>
    Private IsPageOpen As Boolean
    Private PurchaseED As Decimal
    Private ItemCount As Integer
    Private lnDueLimit As Decimal
    Private lnPresentDue As Decimal
    Private lnAvailableLimit As Decimal
    Private lnTempBillRate As Decimal

#End Region

End Class

End Namespace
