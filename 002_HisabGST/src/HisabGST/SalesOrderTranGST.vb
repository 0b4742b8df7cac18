' Declares the designer half of a form class that derives from HisabSys.oFormBase: its disposal,
' its control fields and the private working state the form keeps between events. Dispose releases
' the designer's component container and then always defers to the base class. The control fields
' are Friend WithEvents, so handlers bound with Handles clauses follow whichever instance each
' field currently holds. The state fields are numeric and text fields, mostly starting at zero or
' an empty string, plus several BindingSource objects that are created once with each form
' instance.
Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SalesOrderTranGST
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees that base disposal still runs even if disposing the
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization,
            ' and only if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to any of these fields detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblBillRate As System.Windows.Forms.Label
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblBin As HisabSys.Controls.LabelSp
    Friend WithEvents Label37 As Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As Label
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum

#Region "Varriable"
    ''' <summary>
    ''' Each form instance gets its own BindingSource objects, because they are built when the form
    ''' is constructed rather than shared.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    Dim obsItemLedger As New BindingSource
    Dim obsItemTran As New BindingSource
    Dim obsTotal As New BindingSource
    Dim obsJournalDetails As New BindingSource
    Dim obsPurchaseDetails As New BindingSource
    Dim obsOldrate As New BindingSource
    Dim oLookList1 As New oLookList
    Dim tmpPrevItem As Integer = 0
    Dim _myHguid As String = ""
    Dim _myJournalID As Integer = 0
    Dim _myCustomerID As Integer = 0
    Dim _myJournal_Dt As DateTime

    Dim CountDifferentMREP As Integer = 0

    Private StockBeforeEdit As Decimal = 0D
    Private tmpItemID As Integer = 0
    ''' <summary>
    ''' Unlike the other decimal fields, this one starts at 1 rather than zero.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1D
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
    Dim ItemCount As Integer
    Dim lnDueLimit As Decimal = 0D
    Dim lnPresentDue As Decimal = 0D
    Dim lnAvailableLimit As Decimal = 0D
    Dim lnTempBillRate As Decimal = 0D

#End Region

    ''' <summary>
    ''' The control fields above start as Nothing, so code that uses them must run after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
