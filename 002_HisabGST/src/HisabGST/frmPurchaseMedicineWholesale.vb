' Defines the designer half of a purchase form derived from oFormBase. It sets up per-instance
' state when the form is created, builds the controls in the constructor, and frees the designer
' component container before the base class cleans up.
Imports HisabSys
Imports HisabSys.GlobalData
Imports HisabSys.LanguageLabels
Imports HisabSys.CommonForms
Imports HisabSys.SQLClient
Imports HisabSAP.SAPClient
Imports HisabSys.AEM
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports HisabSys.NumToText

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPurchaseMedicineWholesale
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsTotal As New BindingSource
    Private obsJournalDetails As New BindingSource

    Private oACC1 As New oAccounts

    Private lnJournal_hID As Int32 = 0
    Dim obsReportItemLedger As New BindingSource
    Private VendorBeforeEdit As Integer = 0
    ''' <summary>
    ''' Set to the moment the form object is constructed, not when it is later shown.
    ''' </summary>
    Dim lastCreateTime As DateTime = Now

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' Components are released only on explicit disposal, never during finalization, and
            ' only when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
