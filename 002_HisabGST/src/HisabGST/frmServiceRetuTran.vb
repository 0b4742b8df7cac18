Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmServiceRetuTran
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Holds non-visual components; unlike the controls it is Private and not WithEvents, so no
    ''' Handles clause can bind to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Numeric inputs are TxtBoxNum, text inputs TxtBox and dates TxtBoxDt, so each field's kind of
    ''' value shows in its declared type.
    ''' </summary>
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
    ''' Label19, Label34 and Label35 are plain Windows Forms Label controls, unlike the LabelSp
    ''' captions around them, so whatever LabelSp adds does not apply to these three.
    ''' </summary>
    Friend WithEvents Label19 As Label
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label34 As Label
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label35 As Label
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label26 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' btnAdj is a CButton while btnItem and BtnReplace are xButton, so the two kinds of button
    ''' need not share members or events.
    ''' </summary>
    Friend WithEvents btnAdj As HisabSys.Controls.CButton
    ''' <summary>
    ''' Pairs a date with an invoice number, as dtJournalDt and txtInvoiceNo do above.
    ''' </summary>
    Friend WithEvents dtInvoiceDtMatched As HisabSys.Controls.TxtBoxDt
    Friend WithEvents txtInvoiceMatched As HisabSys.Controls.TxtBox
    Friend WithEvents BtnReplace As HisabSys.Controls.xButton

End Class
End Namespace
