' Declares the form-level state of a partial form class derived from HisabSys.oFormBase: binding
' sources, a lookup list, and decimal, string and flag fields that start at zero, empty or False.
' The constructor builds the designer controls, and Dispose releases the component container
' before disposing the base form.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' As New in this multi-name Dim gives each of the eight names its own separate BindingSource
    ''' instance.
    ''' </summary>
    Dim obs, obs1, obsItemLedger, obsItemTran, obsTotal, obsJournalDetails, obsPurchaseDetails, obsOldrate As New BindingSource
    Dim oLookList1 As New oLookList
    Dim IsCashCustomer As Boolean = False
    Dim StockBeforeEdit As Decimal = 0D
    Dim tmpItemID As Integer = 0
    ''' <summary>
    ''' This is the only numeric field that starts at 1 instead of zero.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1
    Dim lnTotProfit As Decimal = 0D
    Dim lnGrossProfitBeforeEdit As Decimal = 0D
    Dim lnTotNetAmount As Decimal = 0D
    Dim lnTotNetAmountBeforeEdit As Decimal = 0D
    Dim TradeDiscBeforeChange As Decimal = 0D
    Dim IDiscBeforeChange As Decimal = 0D
    Dim EDBeforeChange As Decimal = 0D
    Dim myTradeDisc As Decimal = 0D
    Dim myItemDisc As Decimal = 0D
    Dim myED As Decimal = 0D
    Dim myBatch As String = ""
    Dim myReferance As String = ""
    Dim IsPageOpen As Boolean = False
    Dim PurchaseED As Decimal = 0D
    Dim lnDueLimit As Decimal = 0D
    Dim lnPresentDue As Decimal = 0D
    Dim lnAvailableLimit As Decimal = 0D
    Dim lnTempBillRate As Decimal = 0D

    Public Sub New()
        'This call is required by the designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, or there is no components container, only the base form is
            ' disposed.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
End Class
End Namespace
