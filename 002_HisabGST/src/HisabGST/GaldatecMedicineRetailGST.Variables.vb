' Holds the form's shared state: binding sources, a lookup list, and numeric and text working
' values that the rest of the partial class reads and updates, most of them starting at zero or
' empty. The constructor builds the designer controls. Dispose releases the designer's component
' container before handing off to the base form.
Namespace HisabGST
Partial Public Class GaldatecMedicineRetailGST
    Inherits HisabSys.oFormBase

    Private obs As BindingSource = New BindingSource
    Private obs1 As BindingSource = New BindingSource
    Private obsItemLedger As BindingSource = New BindingSource
    Private obsItemTran As BindingSource = New BindingSource
    Private obsTotal As BindingSource = New BindingSource
    Private obsJournalDetails As BindingSource = New BindingSource

    Private obsPurchaseDetails As BindingSource = New BindingSource
    Private obsOldrate As BindingSource = New BindingSource
    Private oLookList1 As oLookList = New oLookList

    Dim tmpPrevItem As Integer = 0

    Dim StockBeforeEdit As Decimal = 0
    Dim tmpItemID As Integer = 0
    Dim lnConversionRatio As Decimal = 1
    Dim lnConversionRatio1 As Decimal = 0
    Dim myUnitID As Integer = 0

    Dim lnTotProfit As Decimal = 0
    Dim lnGrossProfitBeforeEdit As Decimal = 0
    Dim lnTotNetAmount As Decimal = 0
    Dim lnTotNetAmountBeforeEdit As Decimal = 0
    Dim TradeDiscBeforeChange As Decimal = 0
    Dim IDiscBeforeChange As Decimal = 0
    Dim EDBeforeChange As Decimal = 0
    Dim myTradeDisc As Decimal = 0
    Dim myItemDisc As Decimal = 0
    Dim myED As Decimal = 0
    Dim myBatch As String = ""
    Dim myReferance As String = ""
    Dim IsPageOpen As Boolean = False
    Dim PurchaseED As Decimal = 0
    Dim lnDueLimit As Decimal = 0
    Dim lnPresentDue As Decimal = 0
    Dim lnAvailableLimit As Decimal = 0
    Dim lnTempBillRate As Decimal = 0

    ''' <summary>
    ''' Field initializers run before this body, so the binding sources and lookup list already
    ''' exist when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' On the finalizer path, where disposing is False, the container is left alone. A form
            ' with no designer components skips this step.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
