Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsItemLedger As New BindingSource
    Private obsItemTran As New BindingSource
    Private obsTotal As New BindingSource
    Private obsJournalDetails As New BindingSource
    Private obsPurchaseDetails As New BindingSource
    Private obsOldrate As New BindingSource
    Private oLookList1 As New oLookList

    Private IsCashCustomer As Boolean = False
    Private StockBeforeEdit As Decimal
    Private tmpItemID As Integer
    Private lnConversionRatio As Decimal = 1
    Private lnTotProfit As Decimal
    Private lnGrossProfitBeforeEdit As Decimal
    Private lnTotNetAmount As Decimal
    Private lnTotNetAmountBeforeEdit As Decimal
    Private TradeDiscBeforeChange As Decimal
    Private IDiscBeforeChange As Decimal
    Private EDBeforeChange As Decimal
    Private myTradeDisc, myItemDisc, myED As Decimal
    Private myBatch As String = ""
    Private myReferance As String = ""
    Private IsPageOpen As Boolean = False
    Private PurchaseED As Decimal

    Private lnDueLimit, lnPresentDue, lnAvailableLimit, lnTempBillRate As Decimal
End Class
End Namespace
