' Holds the form's working state fields, builds its designer components in the constructor and
' releases them when the form is disposed.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Repository
Imports HisabSys
Namespace HisabGST
Partial Public Class frmPurTranWholesaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Each of the four names gets its own separate new BindingSource instance.
    ''' </summary>
    Private obs, obs1, obsItemTran, obsTotal As New BindingSource
    Private oLookList1 As New oLookList
    Private tmpHID As Integer = 0
    Private lnItemID As Integer = 0
    Private lnNetTradeRate As Decimal = 0.0
    ''' <summary>
    ''' Starts at 1, so a value multiplied by it stays unchanged until another ratio is assigned.
    ''' </summary>
    Private lnConversionRatio As Decimal = 1.0
    Private myReferance As String = ""
    Private StockBeforeEdit As Decimal = 0
    Private TradeDiscBeforeChange As Decimal = 0
    Private IDiscBeforeChange As Decimal = 0
    Private myTradeDisc As Decimal = 0
    Private myItemDisc As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            ' Being in Finally, the base disposal still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
