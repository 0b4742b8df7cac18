' Declares the state of a partial form class that derives from HisabSys.oFormBase, along with its
' constructor and its disposal. The state covers the designer-created controls, six BindingSource
' instances and the GUID, id and number fields that hold the current record. The constructor only
' calls InitializeComponent, so these controls are built when the form is constructed. Dispose
' releases the components container and then always hands off to the base form's cleanup.
Imports HisabSys.UTIL
Imports HisabSys.AEM
Imports HisabSys.DB
Imports HisabGstES
Imports HisabSAP
Imports HisabSys.Main

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmServiceProvide
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, VB detaches any Handles-bound event handlers from the old object and
    ''' attaches them to the new one whenever one of these fields is reassigned.
    ''' </summary>
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents lblVendor As HisabSys.Controls.LabelSp
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGrossSales As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtAddress As HisabSys.Controls.TxtBox
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents txtName As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents txtVAT As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboRoute As HisabSys.Controls.CboBox
    Friend WithEvents lblRoute As HisabSys.Controls.LabelSp
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents btnCustomer As HisabSys.Controls.CButton
    Friend WithEvents btnCashbook As HisabSys.Controls.CButton
    Friend WithEvents btnLedger As HisabSys.Controls.CButton
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents txtCess As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCostCentre As HisabSys.Controls.CboBox
    Friend WithEvents lblCostCentre As Windows.Forms.Label

    ''' <summary>
    ''' These binding sources are created by field initializers, which run before the constructor
    ''' body, so each one exists before InitializeComponent runs.
    ''' </summary>
    Private obs As BindingSource = New BindingSource()
    Private obs1 As BindingSource = New BindingSource()
    Private obsItemTran As BindingSource = New BindingSource()
    Private obsReportItemLedger As BindingSource = New BindingSource()
    Private obsCompany As BindingSource = New BindingSource
    Private obsTotal As BindingSource = New BindingSource()

    ''' <summary>
    ''' Each form instance gets its own oAccounts object, and record state is never shared between
    ''' open forms.
    ''' </summary>
    Private oACC1 As oAccounts = New oAccounts
    Private strhGUID As String = ""             'Parent Table GUID
    ''' <summary>
    ''' These record fields start as an empty string and zero, and they hold those values until code
    ''' assigns them.
    ''' </summary>
    Private strJournalGUID As String = ""
    Private lnJournal_hID As Integer = 0
    Private lnVoucherNo As Integer = 0

    ''' <summary>
    ''' As a Const, this identifier is fixed at compile time and cannot be changed, while
    ''' lsCrAccGuid is an ordinary field that starts empty and can be reassigned.
    ''' </summary>
    Private Const lsDrAccGUID As String = "39C760A1-CCFF-088A-07FC-4F44365BFDDF"
    Private lsCrAccGuid As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs even if disposing the components
        ' container throws.
        Try
            ' components stays Nothing when the designer added no components, and when disposing
            ' is False (the finalizer path) managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
