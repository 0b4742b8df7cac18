' Holds the manufacturing input form's binding sources, lookup list and calculation state fields,
' plus its constructor and disposal. Field initializers run before the constructor body, so every
' field already has its starting value when InitializeComponent builds the designer controls.
Option Explicit On

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports HisabGstES

Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer

    Private obs As BindingSource = New BindingSource()
    ''' <summary>
    ''' Each BindingSource is created per form instance, so none is ever Nothing and no two forms
    ''' share one.
    ''' </summary>
    Private obs1 As BindingSource = New BindingSource()
    Private obsItemLedger As BindingSource = New BindingSource()
    Private obsItemTran As BindingSource = New BindingSource()
    Private obsTotal As BindingSource = New BindingSource()
    Private obsJournalDetails As BindingSource = New BindingSource()
    Private obsPurchaseDetails As BindingSource = New BindingSource()
    Private obsOldrate As BindingSource = New BindingSource()
    Private oLookList1 As oLookList = New oLookList()

    Dim tmpPrevItem As Integer = 0

#Region "Calculation"

#Region "Item Calculation Function"
    Private CountDifferentMREP As Integer = 0
    Private StockBeforeEdit As Decimal = 0
    Dim tmpItemID As Integer = 0

    ''' <summary>
    ''' Starts at 1, while the other decimal fields start at 0.
    ''' </summary>
    Private lnConversionRatio As Decimal = 1
    Private lnTotProfit As Decimal = 0
    Private lnGrossProfitBeforeEdit As Decimal = 0
    Private lnTotNetAmount As Decimal = 0, lnTotNetAmountBeforeEdit As Decimal = 0


    Private TradeDiscBeforeChange As Decimal = 0, HiddenDiscountBeforeChange As Decimal = 0
    Private IDiscBeforeChange As Decimal = 0, EDBeforeChange As Decimal = 0
    Private myTradeDisc As Decimal = 0, myItemDisc As Decimal = 0, myED As Decimal = 0
    Private myBatch As String = "", myReferance As String = ""
    Private myHiddenDisc As Decimal = 0

    Private IsPageOpen As Boolean = False

    Private PurchaseED As Decimal = 0
    Private lnDueLimit As Decimal = 0
    Private lnPresentDue As Decimal = 0
    Private lnAvailableLimit As Decimal = 0

    Private lnTempBillRate As Decimal = 0

#End Region

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, and only when the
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
