' Lets the user pick an account from a grid and returns its hID through myChoice. The caller sets
' myEntryMode, and myRouteID for route lists, before the form loads, because Load chooses the
' query from them. The Disposed handler reads the grid's current row, so myChoice is only set
' after the form is disposed.
Namespace HisabGST
Public Class StudentListRoute

    ''' <summary>
    ''' Load fills this binding source and the grid is bound to it, so moving through the grid moves
    ''' Current, which Disposed reads.
    ''' </summary>
    Private obs As New BindingSource()

    Private _myChoice As Integer = 0

    Public Property myChoice() As Integer
        Get
            Return _myChoice
        End Get
        Set(ByVal value As Integer)
            _myChoice = value
        End Set
    End Property

    Private _myRouteID As Integer = 0

    Public Property myRouteID() As Integer
        Get
            Return _myRouteID
        End Get
        Set(ByVal value As Integer)
            _myRouteID = value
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

    ''' <summary>
    ''' Runs on disposal, so the selection is captured however the form was dismissed. With zero
    ''' rows, _myChoice keeps its previous value.
    ''' </summary>
    Private Sub CustomerListRoute_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If obs.Count > 0 Then
                _myChoice = obs.Current("hID")
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub CustomerListRoute_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' Only "Sales Return" and "Sales" load data. Any other mode leaves obs with no source,
            ' so the grid is empty and myChoice is unchanged.
            If _myEntryMode = "Sales Return" Then
                obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT nm ,identifier,hID from acclist " & _
                                                           "WHERE (PrimaryLavelID=38 OR PrimaryLavelID=35 OR PrimaryLavelID=27) " & _
                                                           " ORDER BY nm", -100)
            ElseIf _myEntryMode = "Sales" Then
                ' When this option is on, only customers whose ID1 equals myRouteID are listed.
                ' Otherwise every active ledger at the listed levels is shown, whatever its route.
                If ModuleMain1.oOPTION1.ShowCustomerListByRoute = True Then
                    obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT nm,identifier,hID from CustomerListByRoute " & _
                                               "WHERE (PrimaryLavelID=38 OR PrimaryLavelID=35) AND ID1=" & _myRouteID.ToString & " ORDER BY nm", _
                                               -100)
                Else
                    obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT nm ,identifier,hID from acclist " & _
                                                          "WHERE (dbo.acclist.is_ledger < 2) AND (dbo.acclist.is_inactive = 0) AND (dbo.acclist.PrimaryLavelID=38 OR dbo.acclist.PrimaryLavelID = 35" & _
                                                          " OR dbo.acclist.PrimaryLavelID = 27) " & _
                                                          " ORDER BY nm", -100)

                End If

            End If
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Because Load sets KeyPreview, the form sees Enter before the grid does, so Enter closes the
    ''' form and the highlighted row is recorded.
    ''' </summary>
    Private Sub CustomerListRoute_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
