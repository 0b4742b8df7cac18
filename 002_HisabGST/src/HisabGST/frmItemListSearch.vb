' Item pick-list form: the caller sets myEntryMode, the load handler fills a binding source from
' one of three stock queries chosen by that mode and binds it to the grid, and on disposal the
' current row's hID is stored in myChoice for the caller to read.
Namespace HisabGST
Public Class frmItemListSearch
    Dim obs As New BindingSource
    Private _myChoice As Integer = 0
    Private _myEntryMode As String = ""
    Public Property myChoice() As Integer
        Set(ByVal value As Integer)
            _myChoice = value
        End Set
        Get
            Return _myChoice
        End Get

    End Property
    Public Property myEntryMode() As String
        Set(ByVal value As String)
            _myEntryMode = value
        End Set
        Get
            Return _myEntryMode
        End Get

    End Property
    Private Sub frmItemListSearch_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' With no rows there is no current row, so myChoice keeps its earlier value, which is
            ' 0 unless the caller set it.
            If obs.Count > 0 Then
                _myChoice = obs.Current("hID")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmItemListSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Lets the form see Enter before the focused grid does, so the KeyPress handler can
            ' close it.
            Me.KeyPreview = True
            ' Modes are matched exactly; any other mode, including the default empty string, uses
            ' the alias view with extra alias and code columns.
            If _myEntryMode = "Purchase Return" Then
                obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemStockAll ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            ElseIf _myEntryMode = "Purchase" Then
                obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            Else
                obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,itemalias,itemcode,mfg,SignedSaleQty,hID from ItemStockAlias ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            End If


            With GridControl2
                .DataSource = obs
            End With
            GridControl2.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmItemListSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            Me.Close()
        End If

    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
End Class
End Namespace
