' Declares the fields and lifetime code of a Windows Forms purchase entry form that inherits from
' HisabSys.oFormBase. The constructor calls InitializeComponent, and the override of Dispose
' releases the designer's component container before handing off to the base class. Most of the
' file declares Friend WithEvents fields for the form's controls, so event handlers with a Handles
' clause stay attached whenever those fields are reassigned. The closing private fields hold
' form-level state: binding sources, an oAccounts instance, and string and integer values that the
' form's methods share.
Imports HisabSys
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListView
Imports HisabSys.Controls
Imports Newtonsoft.Json
Imports HisabSys.Classes
Imports DevExpress.XtraReports.UI
Imports DevExpress.Printing.Core
Imports System.ComponentModel
Imports HisabGST.ES

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPurchaseJute
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' The control fields below start as Nothing, so InitializeComponent has to run here, before
    ''' any code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class still disposes even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), and
            ' only when the container was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same disposing flag goes to the base so it can tell explicit disposal apart from
            ' finalization.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on this field's events detach from the old instance and
    ''' attach to the new one whenever the field is assigned.
    ''' </summary>
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As HisabSys.Controls.Label
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents lblVendor As HisabSys.Controls.Label
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label13 As HisabSys.Controls.Label
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents txtLessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtAddDescription As HisabSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As HisabSys.Controls.TxtBox
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents txtGrossPurchase As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.Label
    ''' <summary>
    ''' This dialog is declared with the controls, so it lives for the life of the form instead of
    ''' being made per use.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdDocuments As HisabSys.Controls.CButton
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents txtVAT As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents btnCashbook As HisabSys.Controls.CButton
    Friend WithEvents btnLedger As HisabSys.Controls.CButton
    Friend WithEvents Label9 As HisabSys.Controls.Label
    Friend WithEvents txtMRno As HisabSys.Controls.TxtBox
    Friend WithEvents dtMrDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents txtBroker As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents dtChallanDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label12 As HisabSys.Controls.Label
    Friend WithEvents txtChallanNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label14 As HisabSys.Controls.Label
    Friend WithEvents dtRukaDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label15 As HisabSys.Controls.Label
    Friend WithEvents txtRukaNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label16 As HisabSys.Controls.Label
    Friend WithEvents txtExDepo As HisabSys.Controls.TxtBox
    Friend WithEvents Label17 As HisabSys.Controls.Label
    Friend WithEvents txtLorryNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label18 As HisabSys.Controls.Label
    Friend WithEvents txtWayBillNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label19 As HisabSys.Controls.Label
    ''' <summary>
    ''' This DevExpress splash screen manager is held as a field so that every method of the form
    ''' can reach the same instance.
    ''' </summary>
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents btnFilter As HisabSys.Controls.CButton

    ''' <summary>
    ''' All three binding sources are created along with the form, so code may use them without
    ''' checking for Nothing.
    ''' </summary>
    Private obs As New BindingSource, obs1 As New BindingSource, obsItemTran As New BindingSource

    ''' <summary>
    ''' These fields get their values as the form is constructed, so the oAccounts instance and both
    ''' strings exist before any record loads.
    ''' </summary>
    Private oACC1 As New oAccounts, strhID As String = "", strjournalGUID As String = ""
    ''' <summary>
    ''' A class-level Dim is Private, so this field is visible only inside frmPurchaseJute and its
    ''' partial parts.
    ''' </summary>
    Dim strPhoto As String = ""
    ''' <summary>
    ''' Integer fields start at zero here and keep their values between calls until form code sets
    ''' them.
    ''' </summary>
    Dim lnJournal_hID As Integer = 0
    Dim lnVoucherNo As Integer = 0, lsCrAccid As String = ""

End Class
End Namespace
