' Holds the state and some input controls of a sales order form built on oFormBase, as one part of
' a partial, designer-generated class. Binding sources, identifier strings and counters are
' created with each form instance, before the constructor runs InitializeComponent.
Imports HisabSAP
Imports HisabSys
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSalesOrder : Inherits oFormBase
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource()
    Dim obsSalesOrderItemLedger As New BindingSource
    Dim obsTotal As New BindingSource
    Dim obsCompany As New BindingSource
    Dim oLookList1 As New oLookList
    Dim obsPendingCrNote As New BindingSource
    Dim oBsCrnoteDetails As New BindingSource
    Dim oACC1 As New oAccounts
    ''' <summary>
    ''' Identifier strings start as empty strings rather than Nothing.
    ''' </summary>
    Dim strhGUID As String = ""
    Dim strJournalGUID As String = ""
    Dim oldRoute As Integer = 0
    Dim lsCrNoteGUID As String = ""
    Dim lnJournal_hID As Integer = 0
    Dim lnVoucherNo As Integer = 0
    Dim lsCrAccGuid As String = ""
    ''' <summary>
    ''' Set to the clock time when the form object is created.
    ''' </summary>
    Dim lastCreateTime As Date = Now
    Dim nLedgerBal As Integer = 0
    Dim obsTran1 As New BindingSource
    Dim oo As New HisabSys.ZENVAREX.Threaded.JobPool
    Dim _myjournalguid As String = ""

    ''' <summary>
    ''' The WithEvents control fields hold Nothing until InitializeComponent assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, and only when the container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally, so the base form is disposed even if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class attach to these controls.
    ''' </summary>
    Friend WithEvents DtDeliveryDate As HisabSys.Controls.TxtBoxDt
    Friend WithEvents TxtBuyerRefNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label18 As Label
    Friend WithEvents TxtOurRefNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label19 As Label
    Friend WithEvents CboApprovedBy As HisabSys.Controls.CboBox
    Friend WithEvents DtApprovedDate As HisabSys.Controls.TxtBoxDt

End Class

'Namespace HisabGST
End Namespace
