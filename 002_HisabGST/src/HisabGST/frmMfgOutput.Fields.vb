' Declares the form's binding sources, lookup list and working fields, builds its designer
' components on construction, and releases them on disposal before the base form's own cleanup.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports HisabSys
Imports System.Drawing.Printing
Namespace HisabGST
Partial Public Class frmMfgOutput
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer

    Private obs As BindingSource = New BindingSource()
    Private obs1 As BindingSource = New BindingSource()
    Private obsItemTran As BindingSource = New BindingSource()
    Private obsTotal As BindingSource = New BindingSource()
    Dim oLookList1 As New oLookList

    Dim tmpHID As Integer = 0
    Dim lnItemID As Integer = 0
    Dim lnNetTradeRate As Decimal = 0
    ''' <summary>
    ''' Starts at 1 rather than 0, so multiplying by it leaves a value unchanged until another ratio
    ''' is assigned.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1
    Dim myReferance As String = ""
    Dim StockBeforeEdit As Decimal = 0
    Dim TradeDiscBeforeChange As Decimal = 0
    Dim IDiscBeforeChange As Decimal = 0
    Dim myTradeDisc As Decimal = 0
    Dim myItemDisc As Decimal = 0
    Dim RemainingTotalExpense As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose and only when the container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
