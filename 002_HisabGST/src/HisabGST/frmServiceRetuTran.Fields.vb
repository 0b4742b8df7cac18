' Holds the per-instance state of a form class that inherits oFormBase: binding sources, account
' and lookup helper objects, the current journal's identifiers, date and customer, and working
' values for item rates, discounts and stock. The constructor builds the designer controls, and
' Dispose releases them.
Imports System.IO.File
Imports HisabSys
Imports HisabSys.SystemData
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports HisabSAP

Namespace HisabGST
Partial Class frmServiceRetuTran
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Each binding source is created together with the form, so these fields are never Nothing
    ''' when the form's code runs.
    ''' </summary>
    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsItemTran As New BindingSource
    Private obsTotal As New BindingSource
    Private obsItranDetails As New BindingSource
    Private oACC1 As New oAccounts
    Private oLookList1 As New oLookList
    Private _myHguid As String = ""
    Private _myJournalID As Int32 = 0
    Private _myCustomerID As Int32 = 0
    ''' <summary>
    ''' The journal date starts at Master.Default_dt, not at Date's default value.
    ''' </summary>
    Private _myJournalDate As Date = Master.Default_dt

    Private tmpItemID As Int32 = 0
    Private myMfgID As Int32 = 0
    Private lnNetTradeRate As Decimal = 0
    ''' <summary>
    ''' The conversion ratio starts at 1, while the other numeric fields start at 0.
    ''' </summary>
    Private lnConversionRatio As Decimal = 1
    Private TradeDiscBeforeChange As Decimal = 0
    Private IDiscBeforeChange As Decimal = 0
    Private EDBeforeChange As Decimal = 0
    Private myTradeDisc As Decimal = 0
    Private myItemDisc As Decimal = 0
    Private myED As Decimal = 0
    Private myReferance As String = ""
    Private StockBeforeEdit As Decimal = 0

    ''' <summary>
    ''' InitializeComponent must run here so that the designer-created controls exist before any
    ''' other code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base disposal still runs if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
