' Shows accounts for a purchase or purchase return entry in a grid and returns the chosen row's
' hID as text through myChoice. The caller must set myEntryMode before Load, because Load builds
' the query from it. Enter or a double-click closes the form, and the Disposed handler then reads
' the current row.
Namespace HisabGST
Public Class VendorList

    Private obs As New BindingSource

    Private _myChoice As String = ""

    Public Property myChoice() As String
        Get
            Return _myChoice
        End Get
        Set(ByVal value As String)
            _myChoice = value
        End Set
    End Property

    Private _myRouteGUID As String = ""

    Public Property myRouteGUID() As String
        Get
            Return _myRouteGUID
        End Get
        Set(ByVal value As String)
            _myRouteGUID = value
        End Set
    End Property

    Private _myEntryMode As String = ""

    Public Property myEntryMode() As String
        Get
            Return _myEntryMode
        End Get
        Set(ByVal value As String)
            _myEntryMode = value
        End Set
    End Property

    Private Sub VendorList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If obs.Count > 0 Then
                ' Reads hID from the row the binding source is positioned on. When no rows were
                ' loaded, myChoice keeps its previous value, which is "" by default.
                _myChoice = obs.Current("hID")
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub VendorList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' Only "Purchase Return" and "Purchase" fill the list. Any other mode leaves the grid
            ' empty.
            If _myEntryMode = "Purchase Return" Then
                obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT nm ,identifier,hID from acclist " & _
                                                           "WHERE (PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=63) " & _
                                                           " ORDER BY nm", -100)
            ElseIf _myEntryMode = "Purchase" Then
                ' Unlike the return list, this one also requires is_ledger below 2 and leaves out
                ' one of the return list's levels.
                obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT nm ,identifier,hID from acclist " & _
                                                           "WHERE is_ledger < 2 AND (PrimaryLavelID=36 OR PrimaryLavelID=27) " & _
                                                           " ORDER BY nm", -100)

            End If
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub VendorList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A double-click also ends the pick, and the row under the grid's current position becomes the
    ''' choice.
    ''' </summary>
    Private Sub GridControl1_DoubleClick(sender As Object, e As System.EventArgs) Handles GridControl1.DoubleClick
        Me.Close()
    End Sub
End Class
End Namespace
