' Declares per-instance state for a form derived from oFormBase: eight binding sources, a lookup
' list, flags, and decimal and string fields for amounts, discounts, limits and values held from
' before an edit. The constructor builds the designer controls. Dispose releases the component
' container before handing off to the base form.
Imports DevExpress.XtraReports.UI
Imports HisabGstES.modGstES
Imports HisabSys
Imports HisabSys.Common.Domain
Imports HisabSys.Extensions
Imports HisabSys.Models
Imports HisabSys.GaldatecCommon
Imports System.Data.SqlClient

Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer

    Private obs As New System.Windows.Forms.BindingSource()
    ''' <summary>
    ''' Each binding source is created with the form instance, so no two forms share one, and none
    ''' is bound to data here.
    ''' </summary>
    Private obs1 As New System.Windows.Forms.BindingSource()
    Private obsItemLedger As New System.Windows.Forms.BindingSource()
    Private obsItemTran As New System.Windows.Forms.BindingSource()
    Private obsTotal As New System.Windows.Forms.BindingSource()
    Private obsJournalDetails As New System.Windows.Forms.BindingSource()
    Private obsPurchaseDetails As New System.Windows.Forms.BindingSource()
    Private obsOldrate As New System.Windows.Forms.BindingSource()
    Private oLookList1 As New oLookList()


    Private IsCashCustomer As Boolean = False

    Private StockBeforeEdit As Decimal = 0

    Private tmpItemID As Integer = 0
    ''' <summary>
    ''' The ratio starts at 1 while the other amounts start at 0, so multiplying by it before
    ''' assignment leaves a quantity unchanged.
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
    Private lnDueLimit As Decimal = 0
    Private lnPresentDue As Decimal = 0
    Private lnAvailableLimit As Decimal = 0
    Private lnTempBillRate As Decimal = 0

    ''' <summary>
    ''' InitializeComponent runs first so the designer-created controls exist before anything uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, Dispose was reached through finalization, so managed
            ' components are left alone; components is Nothing when none were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
