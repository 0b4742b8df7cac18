' Declares this partial form's shared state, mostly binding sources plus an accounts object and a
' lookup list, all created once per form instance. It also holds the constructor, which runs
' InitializeComponent, and Dispose, which releases designer components.
Imports HisabSys
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views

Namespace HisabGST
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer

    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    Dim obsItemLedger As New BindingSource
    Dim obsItemTran As New BindingSource
    Dim obsItranDetails As New BindingSource
    Dim obsTotal As New BindingSource
    Dim oACC1 As New oAccounts
    Private oLookList1 As New oLookList
    Private dtPurchaseDetails As New BindingSource



    ''' <summary>
    ''' Starts at 1 rather than the Decimal default of 0.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1
    Private myBatch As String = ""
    Private myReferance As String = ""

    Private IfPageOpen As Boolean = False
    Private tmpPrevItem As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' Components are released only on an explicit dispose, and only when the container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
