' Holds the shared state of a form that inherits oFormBase. It declares binding sources, a lookup
' list and scalar fields, all set when the form is built. The constructor builds the designer
' controls, and Dispose releases the designer component container before the base class tidies up.
Imports HisabSys
Imports HisabGstES

Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Each BindingSource is created along with the form, so it exists before any data is bound to
    ''' it.
    ''' </summary>
    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsItemLedger As New BindingSource
    Private obsItemTran As New BindingSource
    Private obsTotal As New BindingSource
    Private obsJournalDetails As New BindingSource
    Private obsPurchaseDetails As New BindingSource
    Private obsOldrate As New BindingSource
    Private oLookList1 As New oLookList

    Private tmpPrevItem As Integer = 0
    Private _myCustomerID As Integer = 0
    Private CountDifferentMREP As Integer = 0
    Private StockBeforeEdit As Decimal = 0
    Private tmpItemID As Integer = 0
    ''' <summary>
    ''' This starts at 1, not 0, so a quantity multiplied by it keeps its value until a real ratio
    ''' is set.
    ''' </summary>
    Private lnConversionRatio As Decimal = 1
    Private lnTotProfit As Decimal = 0
    Private lnGrossProfitBeforeEdit As Decimal = 0
    Private lnTotNetAmount As Decimal = 0
    Private lnTotNetAmountBeforeEdit As Decimal = 0
    Private TradeDiscBeforeChange As Decimal = 0
    Private HiddenDiscountBeforeChange As Decimal = 0
    Private IDiscBeforeChange As Decimal = 0
    Private EDBeforeChange As Decimal = 0
    Private myTradeDisc As Decimal = 0
    Private myItemDisc As Decimal = 0
    Private myED As Decimal = 0
    Private myBatch As String = ""
    Private myReferance As String = ""
    Private myHiddenDisc As Decimal = 0
    Private IsPageOpen As Boolean = False
    Private PurchaseED As Decimal = 0
    Private lnDueLimit As Decimal = 0
    Private lnPresentDue As Decimal = 0
    Private lnAvailableLimit As Decimal = 0
    Private lnTempBillRate As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if releasing the components throws.
        Try
            ' Managed components are released only when disposing is True, and only if the
            ' container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
