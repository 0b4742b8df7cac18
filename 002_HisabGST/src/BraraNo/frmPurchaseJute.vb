Imports SoldalixSys
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListView
Imports SoldalixSys.Controls
Imports Newtonsoft.Json
Imports SoldalixSys.Classes
Imports DevExpress.XtraReports.UI
Imports DevExpress.Printing.Core
Imports System.ComponentModel
Imports BraraNo.ES

Namespace BraraNo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPurchaseJute
    Inherits SoldalixSys.oFormBase

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control, because every control field
    ''' below is Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True; on a finalizer call
            ' (False) they may already be collected and must not be touched. components stays
            ' Nothing if the designer added no non-visual components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is always disposed, even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Fields are declared WithEvents so that Handles clauses bind when InitializeComponent assigns
    ''' them. Assigning a new instance later moves those handlers to it and detaches them from the
    ''' old one.
    ''' </summary>
    Friend WithEvents oAEM1 As SoldalixSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As SoldalixSys.Controls.Label
    Friend WithEvents txtNarration As SoldalixSys.Controls.TxtBox
    Friend WithEvents txtDrAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As SoldalixSys.Controls.CboBox
    Friend WithEvents txtVouNum As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label2 As SoldalixSys.Controls.Label
    Friend WithEvents Label1 As SoldalixSys.Controls.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As SoldalixSys.Controls.CButton
    Friend WithEvents btnDelete As SoldalixSys.Controls.CButton
    Friend WithEvents btnEdit As SoldalixSys.Controls.CButton
    Friend WithEvents btnAdd As SoldalixSys.Controls.CButton
    Friend WithEvents btnPrint As SoldalixSys.Controls.CButton
    Friend WithEvents btnFind As SoldalixSys.Controls.CButton
    Friend WithEvents lblVendor As SoldalixSys.Controls.Label
    Friend WithEvents btnOpenDetails As SoldalixSys.Controls.xButton
    Friend WithEvents RecNavigator1 As SoldalixSys.AEM.RecNavigator
    Friend WithEvents Label13 As SoldalixSys.Controls.Label
    Friend WithEvents DataGridView1 As SoldalixSys.Controls.DataGridView
    Friend WithEvents txtRoundOffAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As SoldalixSys.Controls.Label
    Friend WithEvents txtLessAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtAddAmt As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents txtAddDescription As SoldalixSys.Controls.TxtBox
    Friend WithEvents txtLessDescription As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label5 As SoldalixSys.Controls.Label
    Friend WithEvents Label7 As SoldalixSys.Controls.Label
    Friend WithEvents txtGrossPurchase As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As SoldalixSys.Controls.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdDocuments As SoldalixSys.Controls.CButton
    Friend WithEvents dtJournalDt As SoldalixSys.Controls.TxtBoxDt
    Friend WithEvents Label4 As SoldalixSys.Controls.Label
    Friend WithEvents txtVAT As SoldalixSys.Controls.TxtBoxNum
    Friend WithEvents Panel3 As SoldalixSys.Controls.Panel
    Friend WithEvents CButton1 As SoldalixSys.Controls.CButton
    Friend WithEvents btnCashbook As SoldalixSys.Controls.CButton
    Friend WithEvents btnLedger As SoldalixSys.Controls.CButton
    Friend WithEvents Label9 As SoldalixSys.Controls.Label
    Friend WithEvents txtMRno As SoldalixSys.Controls.TxtBox
    Friend WithEvents dtMrDt As SoldalixSys.Controls.TxtBoxDt
    Friend WithEvents Label10 As SoldalixSys.Controls.Label
    Friend WithEvents txtBroker As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label11 As SoldalixSys.Controls.Label
    Friend WithEvents dtChallanDt As SoldalixSys.Controls.TxtBoxDt
    Friend WithEvents Label12 As SoldalixSys.Controls.Label
    Friend WithEvents txtChallanNo As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label14 As SoldalixSys.Controls.Label
    Friend WithEvents dtRukaDt As SoldalixSys.Controls.TxtBoxDt
    Friend WithEvents Label15 As SoldalixSys.Controls.Label
    Friend WithEvents txtRukaNo As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label16 As SoldalixSys.Controls.Label
    Friend WithEvents txtExDepo As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label17 As SoldalixSys.Controls.Label
    Friend WithEvents txtLorryNo As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label18 As SoldalixSys.Controls.Label
    Friend WithEvents txtWayBillNo As SoldalixSys.Controls.TxtBox
    Friend WithEvents Label19 As SoldalixSys.Controls.Label
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents btnFilter As SoldalixSys.Controls.CButton

    ''' <summary>
    ''' These initializers run before the constructor body, so the binding sources already exist
    ''' when InitializeComponent runs.
    ''' </summary>
    Private obs As New BindingSource, obs1 As New BindingSource, obsItemTran As New BindingSource

    Private oACC1 As New oAccounts, strhID As String = "", strjournalGUID As String = ""
    Dim strPhoto As String = ""
    ''' <summary>
    ''' Integer fields start at 0 and string fields at "" until code elsewhere in the class assigns
    ''' them.
    ''' </summary>
    Dim lnJournal_hID As Integer = 0
    Dim lnVoucherNo As Integer = 0, lsCrAccid As String = ""

End Class
End Namespace
