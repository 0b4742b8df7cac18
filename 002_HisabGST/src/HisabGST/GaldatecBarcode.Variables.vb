' Declares the form-wide state for the GaldatecBarcode form, a partial class built on oFormBase,
' together with its constructor and disposal. The fields are binding sources, a lookup list, and
' decimal, string and flag values kept across the form's lifetime, each starting at a known
' default.
Imports HisabSys.clsCommonTasks
Imports DevExpress.XtraEditors.Controls
Imports HisabSys.clsGLdb
Imports HisabSAPR3.clsItemMasterSAPR3
Imports HisabSys
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports HisabGsTES
Imports HisabGSTR3
Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer

    Dim obs As New System.Windows.Forms.BindingSource
    Dim obs1 As New System.Windows.Forms.BindingSource
    Dim obsItemLedger As New System.Windows.Forms.BindingSource
    Dim obsItemTran As New System.Windows.Forms.BindingSource
    Dim obsTotal As New System.Windows.Forms.BindingSource
    Dim obsJournalDetails As New System.Windows.Forms.BindingSource
    Dim obsPurchaseDetails As New System.Windows.Forms.BindingSource
    Dim obsOldrate As New System.Windows.Forms.BindingSource
    Dim oLookList1 As New oLookList

    ''' <summary>
    ''' sets true if cash customer
    ''' </summary>
    Dim IsCashCustomer As Boolean = False
    Dim StockBeforeEdit As Decimal = 0
    Dim tmpItemID As Integer = 0
    ''' <summary>
    ''' Defaults to 1 so that scaling by it leaves a quantity unchanged until a ratio is set, e.g. 5
    ''' × 1 = 5.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1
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
    ''' <summary>
    ''' Starting at "" rather than Nothing lets string operations run without a null check.
    ''' </summary>
    Dim myBatch As String = ""
    Dim myReferance As String = ""

    Dim IsPageOpen As Boolean = False

    Dim PurchaseED As Decimal = 0

    Dim lnDueLimit As Decimal = 0
    Dim lnPresentDue As Decimal = 0
    Dim lnAvailableLimit As Decimal = 0

    Dim lnTempBillRate As Decimal = 0

    ''' <summary>
    ''' InitializeComponent must run first so the designer-created controls exist before anything
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, and only if the container was
            ' ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still disposes even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
