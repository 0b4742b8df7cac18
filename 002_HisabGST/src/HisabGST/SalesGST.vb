' Declares the designer-side part of a Windows form that derives from HisabSys.oFormBase. Besides
' its controls, it holds form-level state: binding sources, lookup and accounts helpers, GUID
' strings, journal and voucher numbers, balances and timestamps. The constructor runs
' InitializeComponent, and Dispose releases the component container before handing off to the base
' class.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Imports HisabGstES
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports DevExpress.XtraPrinting.Native
Imports HisabSys.Controls
Imports HisabSys.ZENVAREX.Threaded

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SalesGST
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblAdjust As System.Windows.Forms.Label
    Friend WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents lblRoute As System.Windows.Forms.Label
    Friend WithEvents lblLedger As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txttcs As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboCostCentre As HisabSys.Controls.CboBox
    Friend WithEvents lblCostCentre As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCess As HisabSys.Controls.TxtBoxNum

    ''' <summary>
    ''' Each form instance gets its own BindingSource objects, created by field initializers before
    ''' the constructor body runs.
    ''' </summary>
    Dim obs As New BindingSource, obs1 As New BindingSource, obs2 As New BindingSource
    Dim obsGSTinfo As New BindingSource

    Dim obsReportItemLedger As New BindingSource
    Dim obsTotal As New BindingSource
    Dim obsCompany As New BindingSource
    Dim oLookList1 As New oLookList
    Dim obsPendingCrNote As New BindingSource
    Dim oBsCrnoteDetails As New BindingSource
    Dim oACC1 As New oAccounts

    ''' <summary>
    ''' Both GUID strings start as empty strings rather than Nothing.
    ''' </summary>
    Private strhGUID As String = ""
    Private strJournalGUID As String = ""

    Dim oldRoute As Integer = 0

    Dim lsCrNoteGUID As String = "", lnJournal_hID As Integer = 0, lnVoucherNo As Integer = 0

    Dim lsCrAccGuid As String = ""

    ''' <summary>
    ''' Now is read when the instance is created, so this and lastReceivedDt hold the form's
    ''' creation time until they are reassigned.
    ''' </summary>
    Dim lastCreateTime As DateTime = Now
    Dim nLedgerBal As Decimal = 0D
    Dim nPreviousDue As Decimal = 0D, nTodaysPayment As Decimal = 0D

    Dim tblCommAgent As DataTable = Nothing

    Dim lastReceivedDt As DateTime = Now
    Dim lastReceiveAmt As Decimal = 0D

    Dim journalRemarks As String = ""

    Dim obsTran1 As New BindingSource
    Dim oo As New JobPool


    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure MyBase.Dispose runs even if disposing the component container throws.
        Try
            ' The container is released only when disposing is True; on a finalizer call, or when
            ' no container was created, this step is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
