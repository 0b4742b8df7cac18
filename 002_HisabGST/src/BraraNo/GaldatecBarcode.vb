Imports HisabSys
Imports HisabGstES
Imports HisabGstES.GstES
Imports Newtonsoft.Json
Imports HisabSAP.Sap.SapModel

Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Declaring these fields WithEvents lets handlers elsewhere in the partial class bind through
    ''' Handles clauses. Assigning a different control instance to a field moves those handlers onto
    ''' the new instance.
    ''' </summary>
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblBillRate As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    ''' <summary>
    ''' The add/edit mode controller is also WithEvents, so its events reach Handles clauses on this
    ''' form only while this same instance stays assigned.
    ''' </summary>
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblTaxSuff As System.Windows.Forms.Label
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtTotPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents btnFillItems As HisabSys.Controls.CButton
    Friend WithEvents lblBin As HisabSys.Controls.LabelSp
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TxtNetPurchaseRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As Label
    Friend WithEvents txtBarcode As HisabSys.Controls.TxtBox
#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Until a caller sets them, these auto-properties hold Nothing, 0, Date.MinValue and 0, so
    ''' code reading them must allow for those defaults.
    ''' </summary>
    Public Property myHguid As String
    Public Property myJournalID As Integer
    Public Property myJournal_Dt As Date
    Public Property myCustomerID As Integer
End Class
End Namespace
