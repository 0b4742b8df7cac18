Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports HisabGstES
Imports HisabSys
Imports HisabSys.dJournalTran
Imports System.Resources

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents so that handlers elsewhere in the class can attach with
    ''' Handles clauses. Dropping WithEvents from a field breaks every Handles clause that names it.
    ''' The Windows Forms designer regenerates this list from the form layout, so rename or retype
    ''' controls in the designer, not here.
    ''' </summary>
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As HisabSys.Controls.LabelSp
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label25 As HisabSys.Controls.LabelSp
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label23 As HisabSys.Controls.LabelSp
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents lblSaleUnit As HisabSys.Controls.LabelSp
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label32 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label20 As HisabSys.Controls.LabelSp
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label24 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblCST As HisabSys.Controls.LabelSp
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label14 As HisabSys.Controls.LabelSp
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents dgvPreviousSales As HisabSys.Controls.DataGridView
    Friend WithEvents cboRemarks As HisabSys.Controls.CboBox
    Friend WithEvents Label16 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents Label22 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label27 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotTrade As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label31 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotMRP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Panel4 As HisabSys.Controls.Panel
    Friend WithEvents cboPreGST As HisabSys.Controls.CboBox
    Friend WithEvents Label38 As HisabSys.Controls.LabelSp
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label37 As HisabSys.Controls.LabelSp
    Friend WithEvents txtInvoiceNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label36 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Label19, Label34 and Label35 are plain Windows Forms labels, not LabelSp. Code that picks
    ''' out captions with TypeOf LabelSp will not reach them.
    ''' </summary>
    Friend WithEvents Label19 As Label
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label34 As Label
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label35 As Label
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label26 As HisabSys.Controls.LabelSp
    Friend WithEvents btnAdj As HisabSys.Controls.CButton
    Friend WithEvents dtInvoiceDtMatched As HisabSys.Controls.TxtBoxDt
    Friend WithEvents txtInvoiceMatched As HisabSys.Controls.TxtBox
    Friend WithEvents BtnReplace As HisabSys.Controls.xButton


End Class
End Namespace
