Imports SoldalixSys.UTIL
Imports SoldalixSys.AEM
Imports SoldalixSys.DB
Imports BraraNoES
Imports SoldalixSAP
Imports SoldalixSys.Main

Namespace BraraNo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmServiceProvide
    Inherits SoldalixSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields move their Handles clauses with the value. Assigning a new control unhooks
    ''' the old one's handlers and hooks the new one's.
    ''' </summary>
    Friend WithEvents oAEM1 As SoldalixSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtNarration As SoldalixSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As SoldalixSys.Controls.CboBox
    Friend WithEvents txtVouNum As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label2 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label1 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents btnExit As SoldalixSys.Controls.CButton
    Friend WithEvents btnDelete As SoldalixSys.Controls.CButton
    Friend WithEvents btnEdit As SoldalixSys.Controls.CButton
    Friend WithEvents btnAdd As SoldalixSys.Controls.CButton
    Friend WithEvents btnPrint As SoldalixSys.Controls.CButton
    Friend WithEvents btnFind As SoldalixSys.Controls.CButton
    Friend WithEvents lblVendor As SoldalixSys.Controls.LabelSp
    Friend WithEvents btnOpenDetails As SoldalixSys.Controls.xButton
    Friend WithEvents RecNavigator1 As SoldalixSys.AEM.RecNavigator
    Friend WithEvents Label13 As SoldalixSys.Controls.LabelSp
    Friend WithEvents DataGridView1 As SoldalixSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtLessAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtAddDescription As SoldalixSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label5 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label7 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtGrossSales As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtAddress As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label9 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtName As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label10 As SoldalixSys.Controls.LabelSp
    Friend WithEvents Label11 As SoldalixSys.Controls.LabelSp
    Friend WithEvents txtVAT As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents cboRoute As SoldalixSys.Controls.CboBox
    Friend WithEvents lblRoute As SoldalixSys.Controls.LabelSp
    Friend WithEvents dtJournalDt As SoldalixSys.Controls.TxtBoxDt
    Friend WithEvents Panel3 As SoldalixSys.Controls.Panel
    Friend WithEvents btnCustomer As SoldalixSys.Controls.CButton
    Friend WithEvents btnCashbook As SoldalixSys.Controls.CButton
    Friend WithEvents btnLedger As SoldalixSys.Controls.CButton
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents txtCess As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents cboCostCentre As SoldalixSys.Controls.CboBox
    Friend WithEvents lblCostCentre As Windows.Forms.Label

    ''' <summary>
    ''' Each form instance creates its own BindingSources, so two open copies of this screen never
    ''' share a binding position.
    ''' </summary>
    Private obs As BindingSource = New BindingSource()
    Private obs1 As BindingSource = New BindingSource()
    Private obsItemTran As BindingSource = New BindingSource()
    Private obsReportItemLedger As BindingSource = New BindingSource()
    Private obsCompany As BindingSource = New BindingSource
    Private obsTotal As BindingSource = New BindingSource()

    Private oACC1 As oAccounts = New oAccounts
    Private strhGUID As String = ""             'Parent Table GUID
    Private strJournalGUID As String = ""
    Private lnJournal_hID As Integer = 0
    Private lnVoucherNo As Integer = 0

    ''' <summary>
    ''' Compile-time constant, so every voucher from this form gets this same GUID and changing it
    ''' needs a rebuild. The credit-side GUID below is a field and can vary per instance.
    ''' </summary>
    Private Const lsDrAccGUID As String = "39C760A1-CCFF-088A-07FC-4F44365BFDDF"
    Private lsCrAccGuid As String = ""

    ''' <summary>
    ''' InitializeComponent must run first. Until it does, every WithEvents control field is Nothing
    ''' and any access to it throws.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, where managed objects must not be touched.
            ' components stays Nothing when the designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is always disposed, even when disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
