' Holds the working state of a stock transfer form built on oFormBase. It keeps four binding
' sources, a lookup list, text identifiers and locations, and per-item quantity, rate, discount
' and tax values, and its constructor builds the form's controls.
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.AppHandler
Imports HisabSys.Business
Imports HisabSys.Controls
Imports HisabSys.Data.DB
Imports HisabSys.Library.CmnFn
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Namespace HisabGST
Partial Public Class frmStockTransferDetails
    Inherits oFormBase

    ''' <summary>
    ''' Each BindingSource is created with the form, so none is Nothing when the form first uses it.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    Dim obsItemledger As New BindingSource
    Dim obsPreviousPurchase As New BindingSource

    Dim oLookList1 As New oLookList
    ''' <summary>
    ''' These identifiers start as empty strings rather than Nothing.
    ''' </summary>
    Dim _myHguid As String = ""
    Dim _myJHguid As String = ""
    Dim _myFromLocation As String = ""
    Dim _myToLocation As String = ""
    Dim myReferance As String = ""
    Dim StockBeforeEdit As Decimal = 0


    ''' <summary>
    ''' These three have no initializer, so they stay Nothing until assigned.
    ''' </summary>
    Private lsJournalhGUID As String
    Private lsjournalGUID As String
    Private lsItemGUID As String
    Private lsbarcodeID As String = ""
    Private lsbatch As String = ""
    Private lsmybatch As String = ""
    ''' <summary>
    ''' Until it is assigned, ldexpdt holds the Date default, 1 January of year 1.
    ''' </summary>
    Private ldexpdt As Date
    Private lnqty As Decimal
    Private lnfreeqty As Decimal
    Private lntotqty As Decimal
    Private lnTotSaleQty As Decimal = 0
    ''' <summary>
    ''' The default unit is read once, when the form object is constructed, so later changes to the
    ''' option do not reach this field.
    ''' </summary>
    Private lsSaleUnitGUID As String = CStr(ModuleMain1.oOPTION1.DefaultUnit)
    Private lnbillqty As Decimal
    Private lsbillUnitGuid As String
    Private lnbillRate As Decimal
    Private lnTaxRate As Decimal
    Private lnprate As Decimal
    Private lnmrpall As Decimal
    Private lnmrpbeforetax As Decimal
    Private lnidiscPercent As Decimal
    Private lnTradeDiscPercent As Decimal
    Private lnSplDiscAmt As Decimal
    Private lsTaxGUID As String = ""
    Private lnTaxAfterDisc As Boolean
    Private lnTaxonFree As Boolean
    Private lnTaxPercent As Decimal = 0
    Private lnTaxAmt As Decimal
    Private lncst_rt As Decimal
    Private lngross_amt As Decimal
    Private lnExcise As Decimal
    Private EDamt As Decimal
    Private lnTaxSuff As Decimal
    Private lnTradeRate As Decimal = 0
    Private lnNetTradeRate As Decimal = 0
    Private lnNetRate As Decimal
    Private lnPrevRate As Decimal = 0
    Private lnNetAmt As Decimal
    Private lsBinGUID As String

    Private lnDr_side As Integer
    Private lncreate_user As Integer
    ''' <summary>
    ''' Starting at 1 means a quantity multiplied or divided by it stays unchanged until a real
    ''' ratio is set, and division cannot hit zero.
    ''' </summary>
    Private lnConversionRatio As Decimal = 1
    Private lnTotProfit As Decimal = 0

    ''' <summary>
    ''' Field initializers above have already run when InitializeComponent is called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
