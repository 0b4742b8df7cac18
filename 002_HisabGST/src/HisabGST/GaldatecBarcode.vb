' Declares the fields of a Windows Forms form that derives from HisabSys.oFormBase, as a
' designer-generated partial class. It holds numeric, text and date-style input boxes, plain
' labels, a button and an add/edit mode controller, plus one private counter. Every control field
' is declared WithEvents, so handler methods in the class can attach to its events with Handles
' clauses.
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports HisabSys
Imports HisabSys.AEM
Imports HisabGstES.clsTaxCalc
Imports HisabSAP
Imports Newtonsoft.Json
Imports HisabGstES

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Component container field; as declared it starts as Nothing until some code assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves any Handles-bound
    ''' handlers from the old control to the new one, and setting it to Nothing detaches them.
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
    ''' Controller type from the imported HisabSys.AEM namespace, declared WithEvents like the
    ''' visual controls so its events can be handled the same way.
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
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As Label
    Friend WithEvents txtBarcode As HisabSys.Controls.TxtBox

    ''' <summary>
    ''' Private Integer, so only code in this class can change it; it starts at zero, as Visual
    ''' Basic gives numeric fields that default.
    ''' </summary>
    Private ItemCount As Integer

End Class

End Namespace
