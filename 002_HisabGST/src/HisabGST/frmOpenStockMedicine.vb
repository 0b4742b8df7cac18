' Declares the designer-managed half of a stock-entry form that inherits oFormBase: the controls
' it holds, the binding sources and lookup list it creates, and a few ID, ratio and reference
' fields kept for the form's lifetime. The constructor builds the controls, and Dispose releases
' the component container before the base form.
Imports HisabGstES
Imports HisabSys
Imports HisabSys.AEMEnums
Imports HisabSys.Controls
Imports HisabSys.GST

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmOpenStockMedicine
    Inherits oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class still disposes itself even if disposing the
        ' component container throws.
        Try
            ' The container is released only on an explicit Dispose call, and only if it was ever
            ' created.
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
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents TxtBoxMYr1 As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Friend WithEvents txtNCCDAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label35 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNCCDpercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CboBin As HisabSys.Controls.CboBox

    ''' <summary>
    ''' These binding sources and the lookup list are created with each form instance, so they exist
    ''' before InitializeComponent runs.
    ''' </summary>
    Private obs As New System.Windows.Forms.BindingSource
    Private obs1 As New System.Windows.Forms.BindingSource
    Private obsItemTran As New System.Windows.Forms.BindingSource
    Private oLookList1 As New oLookList

    Dim lnJournalID As Integer = 0
    Dim lnItemID As Integer = 0
    ''' <summary>
    ''' The ratio defaults to 1 rather than 0.
    ''' </summary>
    Dim lnConversionRatio As Decimal = 1
    Dim tmpItemID As Integer = 0
    Dim myReferance As String = ""
    Private StockBeforeEdit As Decimal = Decimal.Zero

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
