' Declares the state for a partial form class derived from HisabSys.oFormBase: a set of
' BindingSource objects, Boolean, Decimal, Integer and String fields with starting values, a
' constructor, and a Dispose override.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports HisabSys.HisabFunctions
Imports System.IO.Compression
Imports HisabSAP
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer

    '------------------------------------------------------------------------ 
    'DataSources
    '------------------------------------------------------------------------
    Private obs As New BindingSource
    ''' <summary>
    ''' Each BindingSource is created once per form instance by its field initializer, so it is
    ''' never Nothing once the constructor body runs.
    ''' </summary>
    Private obs1 As New BindingSource
    Private obsItemLedger As New BindingSource
    Private obsItemTran As New BindingSource
    Private obsTotal As New BindingSource
    Private obsJournalDetails As New BindingSource
    Private obsPurchaseDetails As New BindingSource
    Private obsOldrate As New BindingSource
    '--------------------------------------------------------------------------

    Dim oLookList1 As New oLookList


    Private IsCashCustomer As Boolean = False

    Private StockBeforeEdit As Decimal = 0


    Private tmpItemID As Integer = 0

    ''' <summary>
    ''' Starts at 1, while the other Decimal fields start at 0.
    ''' </summary>
    Private lnConversionRatio As Decimal = 1
    Private lnTotProfit As Decimal = 0

    Private lnGrossProfitBeforeEdit As Decimal = 0

    Private lnTotNetAmount As Decimal = 0
    Private lnTotNetAmountBeforeEdit As Decimal = 0
    Private TradeDiscBeforeChange As Decimal = 0
    Private IDiscBeforeChange As Decimal = 0
    Private EDBeforeChange As Decimal = 0
    Private myTradeDisc As Decimal = 0
    Private myItemDisc As Decimal = 0
    Private myED As Decimal = 0
    Private myBatch As String = ""
    Private myReferance As String = ""
    Private IsPageOpen As Boolean = False

    Private PurchaseED As Decimal = 0


    'Variable related to customer credit limit
    Private lnDueLimit As Decimal = 0
    ''' <summary>
    ''' The three limit-related values start at zero for each new form.
    ''' </summary>
    Private lnPresentDue As Decimal = 0
    Private lnAvailableLimit As Decimal = 0
    Private lnTempBillRate As Decimal = 0

    ''' <summary>
    ''' In VB, field initializers run before this body, so every field above already holds its
    ''' starting value when InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class Dispose still runs, even if disposing the
        ' component container throws.
        Try
            ' The container is released only when disposing is True.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
