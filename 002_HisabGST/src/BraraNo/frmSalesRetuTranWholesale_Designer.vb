Namespace BraraNo
Partial Class frmSalesRetuTranWholesale
    Inherits SoldalixSys.oFormBase

    ''' <summary>
    ''' Each field is declared WithEvents so that handlers in this class can bind to it with Handles
    ''' clauses. Renaming or removing a field breaks those clauses at compile time.
    ''' </summary>
    Friend WithEvents txtBatch As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label28 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label30 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtTotQty As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label29 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtBillRate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtTradeRate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As SoldalixSys.Controls.LabelSp
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these members directly. Changing a
    ''' name or type can break callers outside this form, not only this class.
    ''' </summary>
    Friend WithEvents oAEM1 As SoldalixSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As SoldalixSys.Controls.Panel
    Friend WithEvents btnExit As SoldalixSys.Controls.CButton
    Friend WithEvents btnDelete As SoldalixSys.Controls.CButton
    Friend WithEvents btnEdit As SoldalixSys.Controls.CButton
    Friend WithEvents btnAdd As SoldalixSys.Controls.CButton
    Friend WithEvents DataGridView1 As SoldalixSys.Controls.DataGridView
    Friend WithEvents lblUnit As SoldalixSys.Controls.LabelSp
    Friend WithEvents RecNavigator1 As SoldalixSys.AEM.RecNavigator
    Friend WithEvents Panel3 As SoldalixSys.Controls.Panel
    Friend WithEvents TxtTaxPercent As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label1 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtNetRate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label25 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label18 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label17 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtBillAmount As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label23 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label2 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtGrossAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label6 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label3 As SoldalixSys.Controls.LabelSp
    Friend WithEvents lblSaleUnit As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtMrpAll As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label32 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtPrate As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label4 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label7 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtQty As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtFree As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label20 As SoldalixSys.Controls.LabelSp
    Friend WithEvents dtExpDt As SoldalixSys.Controls.TxtBoxMYr
    Friend WithEvents txtTaxSuff As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label24 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtNccdPercent As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents lblCST As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label12 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtIDiscAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtTdiscAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtTDiscPer As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As SoldalixSys.Controls.LabelSp
End Class
End Namespace
