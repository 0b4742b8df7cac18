' Declares the Windows Forms designer fields of a form derived from HisabSys.oFormBase: numeric
' TxtBoxNum boxes for quantity, free quantity, MRP, bill rate, discount, cess, NCCD and additional
' cess, a TxtBoxMYr box, a batch TxtBox, labels, a CButton and an add/edit mode controller.
' Because every control field is WithEvents, other parts of this partial class can handle their
' events through Handles clauses.
Imports System.Runtime.CompilerServices
Imports HisabSys
Imports McpMethods
Namespace HisabGST

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase

    'Required by Windows Form Designer

    Friend WithEvents txtIDiscPer As Controls.TxtBoxNum
    Friend WithEvents Label10 As Label
    ''' <summary>
    ''' Typed as TxtBoxMYr, not a plain TxtBox, unlike txtBatch.
    ''' </summary>
    Friend WithEvents dtExpDt As Controls.TxtBoxMYr
    Friend WithEvents Label8 As Label
    Friend WithEvents txtFree As Controls.TxtBoxNum
    Friend WithEvents Label7 As Label
    Friend WithEvents txtQty As Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As Controls.TxtBoxNum
    Friend WithEvents Label32 As Label
    Friend WithEvents txtBillRate As Controls.TxtBoxNum
    Friend WithEvents lblBillRate As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents lblUnit As Controls.LabelSp
    Friend WithEvents Label29 As Label
    Friend WithEvents txtBatch As Controls.TxtBox
    Friend WithEvents txtTotQty As Controls.TxtBoxNum
    ''' <summary>
    ''' WithEvents lets handlers in this partial class react to this controller's events.
    ''' </summary>
    Friend WithEvents oAEM1 As AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As Controls.TxtBoxNum
    Friend WithEvents Label24 As Label
    Friend WithEvents txtNccdAmt As Controls.TxtBoxNum
    Friend WithEvents Label36 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNccdPercent As Controls.TxtBoxNum
    Friend WithEvents lblTaxSuff As Label
    Friend WithEvents txtTaxSuff As Controls.TxtBoxNum
    Friend WithEvents Label26 As Label
    Friend WithEvents txtCessPercent As Controls.TxtBoxNum
    Friend WithEvents Label37 As Label
    Friend WithEvents txtTotPrate As Controls.TxtBoxNum
    Friend WithEvents btnFillItems As Controls.CButton
    Friend WithEvents lblBin As Controls.LabelSp
    Friend WithEvents Label38 As Label
    Friend WithEvents TxtNetPurchaseRate As Controls.TxtBoxNum
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents txtAddlCessAmt As Controls.TxtBoxNum
    Friend WithEvents Label41 As Label
    Friend WithEvents txtAddlCessRt As Controls.TxtBoxNum


    ''' <summary>
    ''' A class-level Dim is Private and starts at zero until assigned.
    ''' </summary>
    Dim ItemCount As Integer

End Class

End Namespace
