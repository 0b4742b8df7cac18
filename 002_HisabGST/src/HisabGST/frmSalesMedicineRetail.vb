' Designer-side half of a retail medicine sales form: it holds the binding sources and working
' state the rest of the form uses, builds the controls on construction, and frees designer
' components on dispose.
Imports DevExpress.XtraSplashScreen
Imports HisabSys

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSalesMedicineRetail
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    Private ReadOnly obsItemTran As New BindingSource
    Private ReadOnly obsReportItemLedger As New BindingSource
    Dim obsTotal As New BindingSource
    Private ReadOnly obsCompany As New BindingSource

    Private ReadOnly oACC1 As New oAccounts
    Private ReadOnly oLookList1 As New oLookList
    Private lnJournal_hID As Integer = 0
    Private lnVoucherNo As Integer = 0
    Private lsCrAccGuid As String = ""
    ''' <summary>
    ''' Set to the moment the form instance is created.
    ''' </summary>
    Private lastCreateTime As DateTime = Now

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped on finalizer calls and when no components were added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is disposed even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
