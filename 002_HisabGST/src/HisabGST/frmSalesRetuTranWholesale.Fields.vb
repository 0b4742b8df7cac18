' Declares the shared state of a partial form class derived from oFormBase (five binding sources,
' an account helper, a lookup helper and item-level working values), together with its constructor
' and disposal.
Imports HisabSys
Imports HisabSys.SystemData
Imports HisabSys.oVariant
Imports HisabSys.oDate
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.Drawing
Imports HisabSys.myMsg
Imports HisabSys.SystemFunc
Imports HisabSys.StockFunc

Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase

#Region "Variable & Binding Source Declaration"

    'Required by the Windows Form Designer

    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsItemTran As New BindingSource
    Private obsTotal As New BindingSource
    Private obsItranDetails As New BindingSource

    Private oACC1 As New oAccounts
    Private oLookList1 As New oLookList

    ' Master Vars

    Dim tmpItemID As Integer = 0
    Dim myMfgID As Integer = 0
    Dim lnNetTradeRate As Decimal = 0
    Dim lnConversionRatio As Decimal = 1

    Dim TradeDiscBeforeChange As Decimal = 0
    Dim IDiscBeforeChange As Decimal = 0
    Dim EDBeforeChange As Decimal = 0

    Dim myTradeDisc As Decimal = 0
    Dim myItemDisc As Decimal = 0
    Dim myED As Decimal = 0

    Dim myReferance As String = ""

    Dim StockBeforeEdit As Decimal = 0

#End Region

    ''' <summary>
    ''' The constructor only builds the designer-created controls; the fields above are already set
    ''' by their own initializers, which run before this body.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class disposal still runs if releasing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and the
            ' Nothing check covers a form with no designer components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

End Namespace
