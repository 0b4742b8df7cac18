' Shows the batches of one item that can still be sold and hands back the reference of the batch
' the user leaves selected. The caller sets myItemID and myJournal_Dt before the form loads,
' because Load builds the query from them. Pressing Enter closes the form. When the form is
' disposed, the current row's referance is copied into myReferance for the caller to read.
Imports HisabSys.oFormBase

Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.GetDmItem
Imports HisabSys.PickItems
Imports HisabSys.oLIB
Imports HisabGST.HisabError
Imports System.Data.SqlClient

Namespace HisabGST
Public Class frmSaleableBatchStockDetails
    Private obs As New BindingSource
    Private _myItemID As Integer = 0
    Private _myJournal_Dt As DateTime = Today
    Private _myReferance As String = ""
    Public Property myItemID() As Integer
        Get
            Return _myItemID
        End Get
        Set(ByVal Value As Integer)
            _myItemID = Value
        End Set
    End Property

    Public Property myJournal_Dt() As DateTime
        Get
            Return _myJournal_Dt
        End Get
        Set(ByVal Value As DateTime)
            _myJournal_Dt = Value
        End Set
    End Property
    Public Property myReferance() As String
        Get
            Return _myReferance
        End Get
        Set(ByVal Value As String)
            _myReferance = Value
        End Set
    End Property
    Private Sub frmSaleableBatchStockDetails_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            ' With no rows obs.Current holds nothing, so myReferance keeps its earlier value.
            If obs.Count > 0 Then
                _myReferance = obs.Current("referance")
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmSaleableBatchStockDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the form's KeyPress handler see Enter even while the grid has focus.
            Me.KeyPreview = True
            ' The date goes through ToLongDateString and CDate, which drops its time part, so a
            ' batch whose ExpDt equals that midnight value fails the strict ">" test.
            ' Earliest-expiring batches come first.
            obs.DataSource = openQuery("SELECT batch,format(SaleQty,'N0') AS SaleQty,FORMAT(ExpDt,'MM/yy') AS ExpDt1,format(mrpall,'N2') as mrpall,format(TradeRate,'N2') as TradeRate,format(idiscPercent,'N2'),format(TradeDiscPercent,'N2') as TradeDiscPercent,format(LotPercent,'N2') as LotPercent,FORMAT(journal_dt,'dd/MM/yy') AS journal_dt, voucher_id, crParty,referance,itemID FROM BatchStockDetails WHERE ExpDt> " + oLIB.Dates.ToSaveSql(CDate(_myJournal_Dt.ToLongDateString())) + " AND SaleQty>0 AND ItemID = " + myItemID.ToString + " ORDER BY ExpDt")
            GridControl1.DataSource = obs
            GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmSaleableBatchStockDetails_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(13) is the Enter key.
        If (e.KeyChar = Chr(13)) Then
            Me.Close()
        End If
    End Sub
    Private Sub ItemList1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
End Class
End Namespace
